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

            var alerta = Application.OpenForms.OfType<AlertForm>().Last();
            Assert.Equal(new System.Drawing.Size(300, 120), alerta.Size);
            Assert.Equal(0.9, alerta.OpacityLevel, 2);
            alerta.Close();
        }

        // The radial menu is a base control: its buttons are made by derived controls.
        private class MenuDePrueba : UC_RadialMenu
        {
            public BarItem Boton(string tag) { crearBoton("ic_add_black_36dp.png", tag); return barManager1.Items.Cast<BarItem>().Last(); }
            public BarItem SubMenu() { return crearSubBoton("ic_add_box_black_36dp.png", "Más"); }
        }

        [Fact]
        public void ClickOnAButtonReachesItemClickButAClickOnASubMenuDoesNot()
        {
            using (var menu = new MenuDePrueba())
            {
                var recibidos = new System.Collections.Generic.List<object>();
                menu.itemClick += (s, e) => recibidos.Add(e.Item.Tag);

                menu.Boton("Exportar").PerformClick();
                menu.SubMenu().PerformClick();

                Assert.Equal(new object[] { "Exportar" }, recibidos);
            }
        }
    }
}
