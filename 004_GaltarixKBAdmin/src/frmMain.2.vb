Option Strict Off
Option Explicit On

Imports Galtarix.ProjectExtension

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Implements IApplication, ITrainingDialog


End Class
