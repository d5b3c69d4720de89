// Stand-in for the DevExpress WinForms suite (not served by any registry): SplashScreenManager.
namespace DevExpress.XtraSplashScreen
{
    /// <summary>The splash-screen manager. The parts import this namespace but call nothing of it.</summary>
    public class SplashScreenManager
    {
    }
}
