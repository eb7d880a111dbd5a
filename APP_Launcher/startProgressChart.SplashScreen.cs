using System.Windows.Forms;
using DevExpress.XtraSplashScreen;
using DevExpress.XtraWaitForm;

namespace APP_Launcher
{
    // La pantalla de espera de DevExpress sobre el formulario que carga: la muestra el formulario,
    // le cambia el subtítulo en cada paso y la cierra con SplashScreenManager.CloseForm.
    public static partial class startProgressChart
    {
        // Muestra la pantalla de espera encima de frmParent
        public static void mostrarSplashScreen(Form frmParent)
        {
            SplashScreenManager.ShowForm(frmParent, typeof(WaitForm), true, true, false);
        }

        // Cambia el subtítulo (la descripción) de la pantalla de espera abierta
        public static void cambiarSubTitleSplashScreen(string subTitulo)
        {
            if (SplashScreenManager.Default != null)
                SplashScreenManager.Default.SetWaitFormDescription(subTitulo);
        }
    }
}
