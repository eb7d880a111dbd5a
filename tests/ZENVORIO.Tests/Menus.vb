Imports System.Reflection

''' <summary>The pop-up menus a screen opens (the DevExpress stand-in shows them as context menu strips), clicked as the user does.</summary>
Friend Module Menus

    ''' <summary>Clicks the item of that caption in the open pop-up menus (at any depth).</summary>
    Friend Sub Pulsar(caption As String)
        Dim abiertos = CType(GetType(ToolStripManager).GetField("toolstrips", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), List(Of WeakReference))
        For Each menu In abiertos.ToArray().Select(Function(w) TryCast(w.Target, ContextMenuStrip)).Where(Function(m) m IsNot Nothing AndAlso m.Visible).ToList()
            Dim item = Buscar(menu.Items, caption)
            If item IsNot Nothing Then
                menu.Close()
                item.PerformClick()
                Return
            End If
        Next
        Throw New InvalidOperationException("No open menu holds " & caption & ": " & String.Join("; ", abiertos.ToArray().Select(Function(w) w.Target).OfType(Of ToolStrip)().Select(Function(m) m.GetType().Name & "/" & m.Visible & "/" & Volcar(m.Items))))
    End Sub

    Private Function Volcar(items As ToolStripItemCollection) As String
        Return String.Join(",", items.Cast(Of ToolStripItem)().Select(Function(i) i.Text & If(TypeOf i Is ToolStripDropDownItem, "[" & Volcar(CType(i, ToolStripDropDownItem).DropDownItems) & "]", "")))
    End Function

    Private Function Buscar(items As ToolStripItemCollection, caption As String) As ToolStripItem
        For Each i As ToolStripItem In items
            If i.Text = caption Then Return i
            Dim sub_ = TryCast(i, ToolStripDropDownItem)
            If sub_ IsNot Nothing Then
                sub_.ShowDropDown()     ' a submenu fills its items as it opens
                Dim dentro = Buscar(sub_.DropDownItems, caption)
                If dentro IsNot Nothing Then Return dentro
            End If
        Next
        Return Nothing
    End Function

End Module
