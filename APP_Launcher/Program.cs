using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace APP_Launcher
{
    // Arranque del lanzador: carga un plug-in con App_Launcher.LaunchAPP y mantiene el bucle de
    // mensajes de Windows Forms hasta que se cierra el último formulario (usaDll solo hace Show).
    //   APP_Launcher.exe [ruta del plug-in] [nombre del plug-in]
    // Por defecto, el plug-in "SIMMIX" compilado en el repositorio. Con el plug-in
    // "SIMMIX Desarrollo de Red VN" de ZENVORIO se le pasa el objeto que construye su
    // ObjetoDeInicioParaDesarrollo.getObjDesarrollo().
    internal static class Program
    {
        private const string PLUGIN_SIMMIX = "SIMMIX";
        private const string PLUGIN_DESARROLLO_RED = "SIMMIX Desarrollo de Red VN";

        [STAThread]
        private static int Main(string[] args)
        {
            // APP_Launcher/bin/Debug -> raíz del repositorio
            string raiz = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", ".."));
            string rutaPlugin = Path.GetFullPath(args.Length > 0 ? args[0] : Path.Combine(raiz, "SIMMIX", "bin", "Debug", "SIMMIX.dll"));
            string nombrePlugin = args.Length > 1 ? args[1] : PLUGIN_SIMMIX;

            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            object obj = null;
            if (nombrePlugin == PLUGIN_DESARROLLO_RED && File.Exists(rutaPlugin))
            {
                Type tipo = Assembly.LoadFrom(rutaPlugin).GetTypes().First(t => t.Name == "ObjetoDeInicioParaDesarrollo");
                obj = tipo.GetMethod("getObjDesarrollo").Invoke(Activator.CreateInstance(tipo), null);
            }

            if (!App_Launcher.LaunchAPP(rutaPlugin, nombrePlugin, obj))
            {
                Console.Error.WriteLine($"No se ha encontrado el plug-in \"{nombrePlugin}\" en {rutaPlugin}");
                return 1;
            }

            Application.Idle += (s, e) =>
            {
                if (Application.OpenForms.Count == 0)
                    Application.ExitThread();
            };
            Application.Run();
            return 0;
        }
    }
}
