Namespace SIMMIX_RED
Partial Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents TileNavSubItem1 As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents TileNavSubItem2 As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents TileNavSubItem3 As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents amanagerEditar As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents amanagerBorrar As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents tilenavConcesiones As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents zonasInsertar As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents zonasEditar As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents zonasBorrar As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents concInsertar As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents concEditar As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents concBorrar As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents amanagerInsertar As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents pvInsertar2 As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents pvEditar2 As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents pvBorrar2 As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents TileNavSubItem8 As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents navBorrarTerr As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents navMostrar As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents navMantener As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents navBorrar As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents tilenavZonas As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents tilenavRegiones As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents regInsertar As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents regEditar As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents regBorrar As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents tilenavPuntosVenta As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents zonasEditar2 As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents zonasBorrar2 As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents concInsertar2 As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents concEditar2 As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents zonasInsertar2 As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents pvSplitTerrASIG As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents pvMostrarSplitASIG As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents pvMostrarsplit2 As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents pvSplitTerr2 As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents concBorrar2 As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents FrmMapaSeleccion1 As frmMapaSeleccion
    Friend WithEvents tilenavAmanager As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents tilenavPuntosVentaASIG As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents NavButton2 As DevExpress.XtraBars.Navigation.NavButton
End Class
End Namespace
