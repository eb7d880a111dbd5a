' Declares the control that the progress chart routines host and drive.
Imports DevExpress.XtraEditors

Public Class UserControl1

End Class
