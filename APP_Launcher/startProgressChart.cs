using System;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Threading;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace APP_Launcher
{
    // Diagramas de círculo unidos a los fx para mostrar visualmente el porcentaje de progreso (=CircularProgressBar + event + Threads)
    public static partial class startProgressChart
    {
        // Canal de comunicación para interrumpir el progress chart
        public static ManualResetEvent cancelProgress = new ManualResetEvent(false);
        // La respuesta que confirma la aceptación de la interrupción con un thread separado
        public static ManualResetEvent progressIsCanceled = new ManualResetEvent(false);

        private static bool __mostrarPorcentaje;
        private static int __size = 245;
        private static int __thickness = 50;
        private static Form __frmParent = null;
        private static string __texto = null;

        // Se muestra el porcentaje en el progress
        public static bool _mostrarPorcentaje
        {
            get
            {
                return __mostrarPorcentaje;
            }

            set
            {
                __mostrarPorcentaje = value;
            }
        }

        // Número que representa el ancho y alto en px del progress
        public static int _size
        {
            get
            {
                return __size;
            }

            set
            {
                __size = value;
            }
        }

        // Número que representa el grosor en px del progress
        public static int _thickness
        {
            get
            {
                return __thickness;
            }

            set
            {
                __thickness = value;
            }
        }

        // Forma del contenedor
        public static Form _frmParent
        {
            get
            {
                return __frmParent;
            }

            set
            {
                __frmParent = value;
            }
        }

        // Se incluye el texto del progress
        public static string _texto
        {
            get
            {
                return __texto;
            }

            set
            {
                __texto = value;
            }
        }

        // Uno de los elementos a somatear:
        // - una barra circular
        // - animado porque se mueve su valor de 0 a 100 que se toma como porcentaje
        private static void empezarProgressBarThread()
        {
            using (var frm = new Form())
            // Que sea cuadrado
            using (var pnl = new Panel() { Size = new Size(_size, _size) })
            using (var UserControl1_Instance = new UserControl1() { Dock = DockStyle.Fill })
            {
                pnl.Controls.Add(UserControl1_Instance);
                frm.Controls.Add(pnl);
                var CircularProgressBar1 = UserControl1_Instance.CircleProgressBar_Target;
                CircularProgressBar1.Size = new Size(_size, _size);
                CircularProgressBar1.Num.Font = new Font("Arial", 40f, FontStyle.Bold, GraphicsUnit.Pixel);
                CircularProgressBar1.Unit.Font = new Font("Arial", 20f, FontStyle.Bold, GraphicsUnit.Pixel);
                CircularProgressBar1.Value = 0;
                CircularProgressBar1.mostrarPorcentaje = _mostrarPorcentaje;
                CircularProgressBar1.Thickness = _thickness;
                CircularProgressBar1 = null;
                frm.ControlBox = false;
                frm.ShowInTaskbar = false;
                frm.TopMost = true;
                frm.FormBorderStyle = FormBorderStyle.FixedToolWindow;
                if (_texto is object)
                {
                    var lbl = new Label() { Left = _size + 10, Top = 25, Font = new Font("Lucida Sans Unicode", 14f, FontStyle.Regular, GraphicsUnit.Pixel), Text = _texto };
                    frm.Controls.Add(lbl);
                    frm.Height = _size;
                    frm.Width = _size + 25 + lbl.Width + 10;
                }
                else
                {
                    frm.Height = _size;
                    frm.Width = _size + 25;
                }

                frm.TopMost = true;
                frm.Show();
                frm.Refresh();
                if (_frmParent is object)
                {
                    // La diferencia colocar en el centro del contenedor
                    frm.Left = (int)Math.Round(_frmParent.Left + (_frmParent.Width - frm.Width) / 2d);
                    frm.Top = (int)Math.Round(_frmParent.Top + (_frmParent.Height - frm.Height) / 2d);
                }
                Application.DoEvents();
                // Este método termina cuando se envía la señal en valor de verdadero que se comprueba con cancelProgress.WaitOne(0, false)
                // Mientras tanto el progress chart queda animado permanentemente entre 0 a 100% relod de porcentaje
                while (!cancelProgress.WaitOne(0, false))
                {
                    for (int i = 0; i <= 100; i++)
                    {
                        UserControl1_Instance.CircleProgressBar_Target.Value = i;
                        System.Threading.Thread.Sleep(10);
                        Application.DoEvents();
                    }
                }

                // Finaliza el método enviando la señal de que ya se termina el método de animación del progess chart 
                if (cancelProgress.WaitOne(0, false))
                    progressIsCanceled.Set();
            }
        }

        // Se llama desde afuera para mostrar el progress chart
        public static void mostrarProgressChart(int value, Form frmParent = null, int size = 100, int thickness = 10, bool mostrarPorcentaje = false, string texto = null)
        {
            _mostrarPorcentaje = mostrarPorcentaje;
            _size = size;
            _thickness = thickness;
            _frmParent = frmParent;
            _texto = texto;
            // Se transfiere la ejecución a empezarProgressBarThread() para que se actualice la animación permanentemente entre 0 y 100%
            var t = new Thread(empezarProgressBarThread);
            cancelProgress.Reset();
            progressIsCanceled.Reset();
            t.Start();
        }

        // Se llama desde afuera para ocultar el progress chart
        public static void ocultarProgressChart()
        {
            // Detiene empezarProgressBarThread() de los porcentajes relojes en el progress chart
            cancelProgress.Set();
        }

        /// <summary>
        /// Mostrar CircleProgressBar encima de Form que lo llama
        /// Con porcentajes asociados
        /// </summary>
        /// <param name="frmParent">Form de referencia para posicionar el progress bar</param>
        /// <param name="size">resolución de la imagen</param>
        /// <param name="thickness"> tamaño de la circunferencia</param>
        /// <param name="texto">El texto del progress bar</param>
        public static void mostrarProgressChartWithP(ref Form frm, int value, Form frmParent = null, int size = 100, int sizeLabelText = 100, int thickness = 10, bool mostrarPorcentaje = true, string texto = null)
        {
            try
            {
                _mostrarPorcentaje = mostrarPorcentaje;
                _size = size;
                _thickness = thickness;
                var pnl = new Panel() { Size = new Size(_size, _size) };
                var UserControl1_Instance = new UserControl1() { Dock = DockStyle.Fill };
                pnl.Controls.Add(UserControl1_Instance);
                frm.Controls.Add(pnl);
                var CircularProgressBar1 = UserControl1_Instance.CircleProgressBar_Target;
                CircularProgressBar1.Size = new Size(_size, _size);
                CircularProgressBar1.Num.Font = new Font("Arial", 20f, FontStyle.Bold, GraphicsUnit.Pixel);
                CircularProgressBar1.Unit.Font = new Font("Arial", 10f, FontStyle.Bold, GraphicsUnit.Pixel);
                CircularProgressBar1.Value = value;
                CircularProgressBar1.mostrarPorcentaje = _mostrarPorcentaje;
                CircularProgressBar1.Thickness = _thickness;
                CircularProgressBar1 = null;
                frm.ShowInTaskbar = false;
                frm.ControlBox = false;
                frm.FormBorderStyle = FormBorderStyle.FixedToolWindow;
                if (texto is object)
                {
                    var lbl = new Label() { Left = _size + 10, Top = 25, Font = new Font("Lucida Sans Unicode", 14f, FontStyle.Regular, GraphicsUnit.Pixel), Text = texto, AutoSize = false, Width = sizeLabelText };
                    frm.Controls.Add(lbl);
                    frm.Height = _size;
                    frm.Width = _size + 25 + lbl.Width + 10;
                }
                else
                {
                    frm.Height = _size;
                    frm.Width = _size + 25;
                }

                frm.TopMost = true;
                frm.Show();
                frm.Refresh();
                if (frmParent is object)
                {
                    // La diferencia colocar en el centro del contenedor
                    frm.Left = (int)Math.Round(frmParent.Left + (frmParent.Width - frm.Width) / 2d);
                    frm.Top = (int)Math.Round(frmParent.Top + (frmParent.Height - frm.Height) / 2d);
                }
                // Se recobra el focus porque sobre el progressChart el focus se pierde
                frm.Focus();
                Application.DoEvents();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Incrememnta el valor y el texto del Progress
        /// </summary>
        /// <param name="frm">El form del UserControlProgress</param>
        /// <param name="texto">El texto del progress bar</param>
        /// <param name="value">El valor del nuevo del progress bar</param>
        public static void valorProgressChartWithP(ref Form frm, int value, string texto = null)
        {
            try
            {
                var pnl = (Panel)frm.Controls[0];
                var UserControl1_Instance = (UserControl1)pnl.Controls[0];
                UserControl1_Instance.CircleProgressBar_Target.Value = value;
                if (texto is object)
                    textoProgressChartWithP(ref frm, texto);
                frm.Refresh();
                Application.DoEvents();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Modifica el texto del progress y adapta el espacio del progress y el texto
        /// </summary>
        /// <param name="frm">El form del UserControlProgress</param>
        /// <param name="texto">El texto del progress bar</param>
        public static void textoProgressChartWithP(ref Form frm, string texto)
        {
            try
            {
                // lbl es parte de frm
                if (frm.Controls.Count > 1)
                {
                    var lbl = (Label)frm.Controls[1];
                    lbl.Text = texto;
                    frm.Width = _size + 25 + lbl.Width;
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Oculta al progress y los Control child del form que lo contenía
        /// </summary>
        /// <param name="frm">El form del UserControlProgress</param>
        public static void ocultarProgressChart(ref Form frm)
        {
            frm.Close();
        }
    }

}
