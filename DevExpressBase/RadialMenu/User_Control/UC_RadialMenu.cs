using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.Utils.Menu;
using DevExpress.Utils.Win.Hook;
using DevExpress.XtraBars;
using DevExpress.XtraBars.Ribbon;
using DevExpress.XtraBars.Ribbon.Gallery;
using DevExpress.XtraEditors.Frames;
using System;
using System.Drawing;
using System.Windows.Forms;

namespace RadialMenu.User_Control
{
    public partial class UC_RadialMenu : DevExpress.XtraEditors.XtraUserControl
    {
        /// <summary>
        /// The values equal the icon size in pixels: 16 for pequeño, 32 for grande.
        /// </summary>
        public enum TamañoIconos
        {
            pequeño = 16,
            grande = 32
        }

        /// <summary>
        /// Raised with this control as sender for each clicked action button, so the host form
        /// receives the original click arguments.
        /// </summary>
        public event ItemClickEventHandler itemClick;

        public UC_RadialMenu()
        {
            InitializeComponent();
            barManager1.ItemClick += barManager_ItemClick;
        }

        /// <summary>
        /// Procedimiento que agrega un Item sencillo a un RadialMenu 
        /// </summary>
        /// <param name="nombreIcono"></param>
        /// <param name="tamañoIconos"></param>
        protected void crearBoton(string nombreIcono, string tag, 
            string caption = "", TamañoIconos tamañoIconos = TamañoIconos.pequeño,
            BarSubItem barSubItem = null)
        {
            try
            {
                BarButtonItem barButtonItem = new BarButtonItem(barManager1, caption) { Tag = tag };

                //Sección de los SubItems
                BarItem item = barButtonItem;

                switch (tamañoIconos)
                {
                    case TamañoIconos.pequeño:
                        // The collection is attached to the manager before the index is set, so
                        // the index refers to this collection.
                        barManager1.Images = img16x16;
                        item.ImageOptions.ImageIndex = getImagenFromImageList(nombreIcono, img16x16);
                        break;
                    // Any value other than pequeño uses the 32x32 set and the large-image index.
                    default:
                        barManager1.LargeImages = img32x32;
                        item.ImageOptions.LargeImageIndex = getImagenFromImageList(nombreIcono, img32x32);
                        break;
                }
                // With a sub-menu the button goes inside it; otherwise it sits on the top ring of
                // the radial menu.
                if (barSubItem!=null)
                {
                    barSubItem.AddItem(item);
                }else
                {
                    radialMenu1.AddItem(item);
                }
                //Fin sección de los SubItems
            }
            catch (Exception)
            {

                // Errors reach the caller unchanged; nothing is added to the menu in that case.
                throw;
            }
        }

        //Los radialmenu no aceptan que se añada un LinkItem tipo Combo, asi que toca ponerlo dispuesto por otro lado
        //que en este caso será en los subitems
        /// <summary>
        /// Procedimiento que agrega un Item tipo Combo a un RadialMenu 
        /// </summary>
        /// <param name="nombreIcono"></param>
        /// <param name="tamañoIconos"></param>
        protected BarSubItem crearSubBoton(string nombreIcono, string caption = "", TamañoIconos tamañoIconos = TamañoIconos.pequeño)
        {
            try
            {
                //Btn Combo
                BarSubItem barSubItem = new BarSubItem(barManager1, caption) {Tag="SubItem" };

                //Sección de los SubItems
                BarItem item2 = barSubItem;
                switch (tamañoIconos)
                {
                    case TamañoIconos.pequeño:
                        barManager1.Images = img16x16;
                        item2.ImageOptions.ImageIndex = getImagenFromImageList(nombreIcono, img16x16);
                        break;
                    default:
                        barManager1.LargeImages = img32x32;

                        item2.ImageOptions.LargeImageIndex = getImagenFromImageList(nombreIcono, img32x32); ;
                        break;
                }
                radialMenu1.AddItem(item2);
                //Fin sección de los SubItems

                return barSubItem;
            }
            catch (Exception)
            {
                // Any exception while building the sub-menu returns null, so callers must check
                // the result before passing it to crearBoton.
                return null;
            }
        }

        

        /// <summary>
        /// Procedimiento que se encarga de pasa el evento al FrmBase para la tabla de acciones que tiene este objeto. 
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        protected void barManager_ItemClick(object sender, ItemClickEventArgs e)
        {
            try
            {
                // Items without a tag are ignored and do not collapse the menu.
                if (e.Item.Tag != null) //Valida que haya asignado un tag.
                {
                    // Sub-menus are created with the tag "SubItem", so clicking one only opens it
                    // and is not passed on; a button given that same tag is never forwarded
                    // either.
                    if (!e.Item.Tag.ToString().Equals("SubItem")) //Valida que no sea una accion para hacer un item de tipo combo
                    {
                        if (itemClick != null)
                        //Valida que el evento no esté vacio. Lo pasa con esta forma al formulario base, pienso que es la manera correcta de manejar esto.
                        {
                            itemClick(this, e);
                        }

                        // The menu collapses after every forwarded click, even when no handler is
                        // attached.
                        this.radialMenu1.Collapse(true, true);
                    }
                }
            }
            catch (Exception)
            {

                throw;
            }
        }

        /// <summary>
        /// Metodo que retorna el indice del icono dentro de el ImageCollection cada vez que se envíe como parametro el nombre del icono. 
        /// </summary>
        /// <param name="nombreIcono"></param>
        /// <param name="ImageCol"></param>
        /// <returns></returns>
        private int getImagenFromImageList(string nombreIcono, ImageCollection ImageCol)
        {
            try
            {
                int posicionIconoEnImageList = -1; // Quiere decir que por alguna razón en el código no lo encontró.
                // Names are compared upper-cased, so "IC_ADD_BLACK_36DP.PNG" finds
                // "ic_add_black_36dp.png"; the first match wins.
                for (int i = 0; i <= ImageCol.Images.Count - 1; i++)
                {
                    // Busque la posición del nombre de icono enviado.
                    if (ImageCol.Images.InnerImages[i].Name.ToString().ToUpper() == nombreIcono.ToUpper())
                    {
                        posicionIconoEnImageList=i;
                        break;
                    }
                }
                // An unknown name yields index 0, so the button silently shows the first icon of
                // the collection instead of failing.
                if (posicionIconoEnImageList == -1)
                {
                    return 0;
                }
                else
                {
                    return posicionIconoEnImageList;
                }
            }
            catch (Exception)
            {
                // Any failure during the search also falls back to index 0.
                return 0;
            }
        }

        /// <summary>
        ///  Proceso que retorna los iconos disponibles en el ImageCollection para esta pantalla. 
        /// </summary>
        /// <param name="tamañoIconos"></param>
        /// <returns></returns>
        protected ImageCollection getImageCollection(TamañoIconos tamañoIconos)
        {
            try
            {
                // Only pequeño maps to the 16x16 set; every other value gets the 32x32 set.
                if (tamañoIconos == TamañoIconos.pequeño)
                {
                    return img16x16;
                }
                else
                {
                    return img32x32;
                }
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Proceso que arma un RadalMenu - Galeria con los iconos que se pueden enviar a un botón del RadialMenu
        /// </summary>
        /// <param name="tamañoIconos"></param>
        /// <returns></returns>
        protected GalleryControl getGalleryCollection(TamañoIconos tamañoIconos)
        {
            try
            {
                GalleryControl gc = new GalleryControl { Dock = DockStyle.Fill };
                // Cells are always 32x32, whichever collection fills the gallery.
                gc.Gallery.ImageSize = new Size(32, 32);
                gc.Gallery.ShowItemText = true;
                gc.Gallery.AllowGlyphSkinning = true;

                GalleryItemGroup group1 = new GalleryItemGroup { Caption = "Iconos disponibles" };
                gc.Gallery.Groups.Add(group1);
                ImageCollection imgCollection = getImageCollection(tamañoIconos);
                for (int i = 0; i <= imgCollection.Images.Count - 1; i++)
                {
                    // Each item is captioned with the key name, which is the name crearBoton
                    // expects as nombreIcono.
                    group1.Items.Add(new GalleryItem(imgCollection.Images[i], imgCollection.Images.InnerImages[i].Name.ToString(), ""));
                }
                return gc;
            }
            catch (Exception)
            {
                throw;
            }
        }

    }
}
