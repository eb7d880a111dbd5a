' Declares Leyenda with the DevExpress map namespace imported but no members.
Imports DevExpress.XtraMap

Public Class Leyenda


End Class
