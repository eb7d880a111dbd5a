/*
 * Shows pop-up alert windows through a single configured DevExpress AlertControl, either for a
 * caller-chosen time or for six seconds. Every alert passes through a BeforeFormShow handler that
 * applies the stored size and a fixed opacity, and each show call first resets the HTML setting
 * and display delay on the shared control.
 */
using System.Windows.Forms;
using DevExpress.XtraBars.Alerter;

namespace DevExpress_Base.Presentacion
{
    public class AlertManager
    {
        /// <summary>
        /// The control never shows more than this many alert windows at the same time.
        /// </summary>
        private const short MAX_ALERTS_NUMBER = 100;
        /// <summary>
        /// Three days in milliseconds (259,200,000), small enough for the int cast used as the
        /// default display time.
        /// </summary>
        private const long FOREVER_TIME = 3 * 24 * 3600 * 1000;
        private const long SHORT_TIME = 6 * 1000;

        private static AlertManager FInstance;
        private int widthSize = 250;
        private int heightSize = 100;
        internal AlertControl alertSimpleMessage;

        public AlertManager(bool allowHtmlText = false, int width = 250, int height = 100)
        {
            configuraAlertSimpleMessage(allowHtmlText, width, height);
        }

        /// <summary>
        /// Lazily creates one shared instance with default size and no HTML; it is returned as
        /// object, so callers have to cast it.
        /// </summary>
        public static object Instance
        {
            get
            {
                if (FInstance == null)
                {
                    FInstance = new AlertManager(false, 250, 100);
                }
                return FInstance;
            }
        }

        void configuraAlertSimpleMessage(bool allowHtmlText, int width, int height)
        {
            widthSize = width;
            heightSize = height;
            alertSimpleMessage = new AlertControl
            {
                FormMaxCount = MAX_ALERTS_NUMBER,
                FormShowingEffect = AlertFormShowingEffect.MoveHorizontal,
                FormDisplaySpeed = AlertFormDisplaySpeed.Fast,
                AllowHtmlText = allowHtmlText
            };
            alertSimpleMessage.BeforeFormShow += alertSimpleMessage_BeforeFormShow;
        }

        /// <summary>
        /// Runs for every alert before it appears, so all alerts from this manager get the size set
        /// at construction.
        /// </summary>
        void alertSimpleMessage_BeforeFormShow(object sender, AlertFormEventArgs e)
        {
            // Change the Opacity
            e.AlertForm.OpacityLevel = 0.9;

            // Change the size of the Alert Form
            ((Form)e.AlertForm).Size = new System.Drawing.Size(widthSize, heightSize);
        }

        /// <summary>
        /// The HTML flag given here replaces the one set in the constructor for this and later
        /// alerts, and the delay is in milliseconds.
        /// </summary>
        public void showSimpleMessage(string hint, string text, int duracion = (int)FOREVER_TIME, bool allowHtmlText = false)
        {
            AlertInfo info = new AlertInfo(hint, text);
            if (alertSimpleMessage != null)
            {
                alertSimpleMessage.AllowHtmlText = allowHtmlText;
                alertSimpleMessage.AutoFormDelay = duracion;
                alertSimpleMessage.Show(new Form(), info);
            }
        }

        public void showSimpleMessageShortTime(string hint, string text, bool allowHtmlText = false)
        {
            AlertInfo info = new AlertInfo(hint, text);
            if (alertSimpleMessage != null)
            {
                alertSimpleMessage.AllowHtmlText = allowHtmlText;
                int duracion = (int)SHORT_TIME;
                alertSimpleMessage.AutoFormDelay = duracion;
                alertSimpleMessage.Show(new Form(), info);
            }
        }
    }
}
