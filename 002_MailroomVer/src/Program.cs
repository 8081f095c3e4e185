/*
 * Hands the STA entry thread straight to MailroomVer.Main.Run.
 */
namespace MailroomVer
{
    static class Program
    {
        [System.STAThread]
        static void Main() => MailroomVer.Main.Run();
    }
}
