Module Program
    Sub Main()
        Console.WriteLine("WebApi host: not built yet")
    End Sub
End Module
