// Stands in for DevExpress: namespaces that the C# part DevExpressBase names in its using directives but whose
// members it does not call (C# needs each namespace to hold a type: these hold one internal marker each),
// and the paper size the print links are given (DevExpress.Drawing.Printing).
namespace DevExpress.Utils.Drawing { internal static class NamespaceMarker { } }
namespace DevExpress.Utils.Menu { internal static class NamespaceMarker { } }
namespace DevExpress.Utils.Win.Hook { internal static class NamespaceMarker { } }
namespace DevExpress.XtraBars.Ribbon.Gallery { internal static class NamespaceMarker { } }
namespace DevExpress.XtraEditors.Frames { internal static class NamespaceMarker { } }
namespace DevExpress.Drawing.Printing
{
    /// <summary>Paper sizes, valued as System.Drawing.Printing.PaperKind.</summary>
    public enum DXPaperKind { A4 = 9 }
}
