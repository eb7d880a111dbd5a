' Declares a class that has no members or behaviour of its own.
Imports DevExpress.XtraPivotGrid.Customization
Imports PELRAVEL.MapasCore

Public Class EdTramosMapa

End Class
