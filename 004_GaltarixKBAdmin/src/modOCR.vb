' Runs OCR on a document through one page-recognition engine held by the module. The engine is
' created on demand by the PageRecognizing getter or by ReadDocument. Initialized only reports
' whether that has happened yet, so simply reading PageRecognizing makes it True. ReadDocument
' clears a document's fields and representations, recognizes every page, and then saves the
' document.
Imports Galtarix.Shared

Module modOCR
  'for OCR
  Private m_oPageRecognizing As Galtarix.Memphis.Forms.MpsPageRecognizing

  ''-----------------------------------
  ''-----------------------------------
  Public Property PageRecognizing() As Galtarix.Memphis.Forms.MpsPageRecognizing
    Get
      If m_oPageRecognizing Is Nothing Then
        m_oPageRecognizing = New Galtarix.Memphis.Forms.MpsPageRecognizing
      End If

      PageRecognizing = m_oPageRecognizing
    End Get
    Set(ByVal Value As Galtarix.Memphis.Forms.MpsPageRecognizing)
      m_oPageRecognizing = Value
    End Set
  End Property

  ''-----------------------------------
  ''-----------------------------------
  Public ReadOnly Property Initialized() As Boolean
    Get
      Return Not m_oPageRecognizing Is Nothing
    End Get
  End Property

  ''-----------------------------------
  ''-----------------------------------
  Public Function ReadDocument(ByVal oProfile As Galtarix.Memphis.Forms.IMpsPageRecogProfile, ByVal XDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal bOverwriteOCR As Boolean) As Boolean
    Dim i As Integer
    Dim j As Integer
    Dim oCurrField As Galtarix.Cascade.XDoc.CscXDocField

    ' AndAlso binds tighter than OrElse, so OCR runs when overwriting is forced, when there is no
    ' representation, or when pages exist but no words were read; otherwise nothing changes and
    ' False is returned.
    If bOverwriteOCR OrElse XDoc.Representations.Count = 0 OrElse XDoc.CDoc.Pages.Count > 0 AndAlso XDoc.Words.Count = 0 Then
      If XDoc.Fields.Count > 0 Then
        For i = 0 To XDoc.Fields.Count - 1
          oCurrField = XDoc.Fields.ItemByIndex(i)
          oCurrField.Clear()
        Next
      End If

      If XDoc.Representations.Count > 0 Then
        ' Removes from the last index down so that earlier indices stay valid while the collection
        ' shrinks.
        For j = XDoc.Representations.Count - 1 To 0 Step -1
          XDoc.Representations.Remove(j)
        Next

      End If

      Try
        If m_oPageRecognizing Is Nothing Then
          m_oPageRecognizing = New Galtarix.Memphis.Forms.MpsPageRecognizing
        End If
      Catch exc As Exception
        dlgErrorMessage.ShowErrorEx(exc, m_IOEM.MsgBoxTitle, "", False)
        Return (False)
      End Try

      Try
        Dim iIndex As Integer

        For iIndex = 0 To XDoc.CDoc.Pages.Count - 1
          XDoc.CDoc.Pages.ItemByIndex(iIndex).ExecuteOCR = True
        Next iIndex

        ' Allows one recognition process per processor the runtime reports, e.g. 8 on a machine
        ' reporting eight.
        m_oPageRecognizing.MaxRecognitionProcesses = System.Environment.ProcessorCount

        'now retrieve words
        m_oPageRecognizing.Recognize(XDoc, oProfile, -1)
      Catch exc As Exception
        dlgErrorMessage.ShowErrorEx(exc, m_IOEM.MsgBoxTitle, "", False)
        Return (False)
      End Try

      ' A failed save is only reported; the method still returns True because recognition itself
      ' succeeded.
      Try
        XDoc.Save()
      Catch exc As Exception
        dlgErrorMessage.ShowErrorEx(exc, m_IOEM.MsgBoxTitle, "", False)
      End Try

      Return True
    End If

    Return False

  End Function

End Module
