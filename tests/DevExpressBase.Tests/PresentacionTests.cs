/*
 * Exercises two presentation controls through live WinForms objects. One test shows an alert and
 * finds it among the application's open forms. The other builds a radial-menu subclass whose
 * buttons are also placed on a bar, so their tool strip items can be clicked like a user would.
 * Each test closes or disposes what it created.
 */
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraBars;
using DevExpress.XtraBars.Alerter;
using DevExpress_Base.Presentacion;
using RadialMenu.User_Control;
using Xunit;

namespace DevExpressBase.Tests
{
    public class PresentacionTests
    {
        [Fact]
        public void AlertIsShownWithTheSizeAndOpacityTheManagerWasGiven()
        {
            new AlertManager(false, 300, 120).showSimpleMessage("Aviso", "Datos actualizados", 200);

            // Last() picks the most recently opened AlertForm, which is the one shown above as
            // long as no other alert is still open.
            var alerta = Application.OpenForms.OfType<AlertForm>().Last();
            Assert.Equal(new System.Drawing.Size(300, 120), alerta.Size);
            // Opacity is compared to two decimal places, so 0.9 matches values from 0.895 to
            // 0.905.
            Assert.Equal(0.9, alerta.OpacityLevel, 2);
            alerta.Close();
        }

        // The radial menu is a base control: its buttons are made by derived controls. Here each button is
        // also put on a bar, whose tool strip item is what gets clicked.
        private class MenuDePrueba : UC_RadialMenu
        {
            public ToolStripItem Boton(string tag)
            {
                crearBoton("ic_add_black_36dp.png", tag);
                new Bar(barManager1, tag).AddItem(barManager1.Items.Cast<BarItem>().Last());
                // Initializing the bar manager here builds its dock controls now, so the tool
                // strip item exists before the search below runs.
                barManager1.ForceInitialize();
                return Controls.OfType<BarDockControl>().SelectMany(d => d.Controls.OfType<ToolStrip>()).SelectMany(t => t.Items.Cast<ToolStripItem>()).Last();
            }
        }

        [Fact]
        public void ClickOnAButtonReachesItemClickUnlessItOpensASubMenu()
        {
            using (var menu = new MenuDePrueba())
            {
                var recibidos = new System.Collections.Generic.List<object>();
                menu.itemClick += (s, e) => recibidos.Add(e.Item.Tag);

                menu.Boton("Exportar").PerformClick();
                menu.Boton("SubItem").PerformClick();

                // Only the first tag should arrive: the SubItem click is expected to stay out of
                // itemClick.
                Assert.Equal(new object[] { "Exportar" }, recibidos);
            }
        }
    }
}
