/*
 * Tests that App_Launcher.LaunchAPP loads a plug-in from its assembly file, finds it by name and
 * passes the caller's object to its usaDll. They also check that a missing plug-in or file gives
 * false and a file that is not an assembly throws LaunchException. The last test checks that
 * comparaVersiones compares version strings part by part as numbers.
 */
using System.IO;
using APP_Launcher;
using PlugIn_Interfaces;
using Xunit;

namespace APP_Launcher.Tests
{
    // A plug-in built into this test assembly: LaunchAPP loads the assembly from its file like any plug-in DLL.
    public class PlugInDePrueba : IPlugIn
    {
        /// <summary>
        /// Static, so the test can read what the plug-in instance created inside LaunchAPP
        /// received.
        /// </summary>
        public static object Recibido;
        public string Name => "Plug-in de prueba";
        public void usaDll(object obj) { Recibido = obj; }
    }

    public class AppLauncherTests
    {
        private static readonly string DllPruebas = typeof(PlugInDePrueba).Assembly.Location;

        [Fact]
        public void LaunchAPPLoadsThePlugInDllAndHandsItsObjectToUsaDll()
        {
            var obj = new object();

            Assert.True(App_Launcher.LaunchAPP(DllPruebas, "Plug-in de prueba", obj));
            Assert.Same(obj, PlugInDePrueba.Recibido);
        }

        [Fact]
        public void LaunchAPPReturnsFalseWithoutThatPlugInAndThrowsLaunchExceptionForAFileThatIsNoAssembly()
        {
            // This assembly's plug-in is named "Plug-in de prueba", so asking it for "SIMMIX" must
            // give false rather than throw.
            Assert.False(App_Launcher.LaunchAPP(DllPruebas, "SIMMIX"));
            // A random name in the temp folder gives a path that does not exist, which must also
            // give false, unlike the unreadable file below.
            Assert.False(App_Launcher.LaunchAPP(Path.Combine(Path.GetTempPath(), "no-existe-" + Path.GetRandomFileName() + ".dll"), "SIMMIX"));

            string noEnsamblado = Path.GetTempFileName();
            File.WriteAllText(noEnsamblado, "esto no es un ensamblado");
            try
            {
                Assert.Throws<LaunchException>(() => App_Launcher.LaunchAPP(noEnsamblado, "SIMMIX"));
            }
            finally
            {
                File.Delete(noEnsamblado);
            }
        }

        [Fact]
        public void ComparaVersionesComparesEachPartAsANumber()
        {
            // Numeric parts make 9 lower than 10, where a text comparison would rank "1.9" above
            // "1.10"; true means the first version is the older one.
            Assert.True(App_Launcher.comparaVersiones("1.9.0", "1.10.0"));
            Assert.False(App_Launcher.comparaVersiones("1.10.0", "1.9.0"));
            Assert.False(App_Launcher.comparaVersiones("2.0.0", "2.0.0"));
            // An extra trailing part, equal versions and an empty string all give false.
            Assert.False(App_Launcher.comparaVersiones("2.0.0.0", "2.0.0"));
            Assert.False(App_Launcher.comparaVersiones("", "2.0.0"));
        }
    }
}
