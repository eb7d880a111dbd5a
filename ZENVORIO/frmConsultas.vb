''' <summary>
''' Declares this class with Friend access, so only code within the same assembly can reference it;
''' this declaration adds no members.
''' </summary>
Friend Class frmConsultas

End Class
