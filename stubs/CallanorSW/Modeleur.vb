' STAND-IN for the modellers' helpers CallanorSW.exe (Solidworks) and callanorCAT.exe (Catia):
' outside programs of the maker, not in this project. It takes the arguments the editor passes
' (/file= /dir= /name= [/scale=] [/type=]), reads the script, and writes into /dir= the model file
' named by /name= as a plain listing of the solids and joints it received.
Imports System.Xml

Module Modeleur

    Sub Main(args As String())
        Dim p As New Dictionary(Of String, String) From {{"scale", "1"}, {"type", ""}}
        For Each a In args
            Dim i = a.IndexOf("="c)
            If a.StartsWith("/") And i > 0 Then p(a.Substring(1, i - 1).ToLower()) = a.Substring(i + 1).Trim(""""c)
        Next
        Dim script As New XmlDocument With {.XmlResolver = Nothing}
        script.Load(p("file"))
        Using w As New IO.StreamWriter(IO.Path.Combine(p("dir"), p("name")))
            w.WriteLine("MODELE {0} ECHELLE {1} SET {2}", p("name"), p("scale"), p("type"))
            For Each s As XmlElement In script.SelectNodes("/*/SOLIDES/SOLIDE")
                w.WriteLine("SOLIDE {0} FIXE {1} RGB {2}", s.GetAttribute("NAME"), s.GetAttribute("FIXED"), s.GetAttribute("RGB"))
            Next
            For Each l As XmlElement In script.SelectNodes("/*/LIAISONS/LIAISON")
                Dim parametrage = CType(l.FirstChild, XmlElement)
                Dim o = CType(parametrage.SelectSingleNode("Point"), XmlElement)
                w.WriteLine("LIAISON {0} TYPE {1} ENTRE {2} ET {3} EN {4} {5} {6}", l.GetAttribute("NAME"), parametrage.GetAttribute("Type"),
                            l.GetAttribute("Solid1"), l.GetAttribute("Solid2"), o.GetAttribute("X"), o.GetAttribute("Y"), o.GetAttribute("Z"))
            Next
        End Using
    End Sub

End Module
