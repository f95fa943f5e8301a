''' <summary>Motorola S-record text, for firmware files that the tests write.</summary>
Public Module Mot

    ''' <summary>One record of the given type with its count and checksum.</summary>
    Public Function Record(ByVal type As String, ByVal body As String) As String
        Dim bytes() As Byte = Enumerable.Range(0, body.Length \ 2).Select(Function(i) Convert.ToByte(body.Substring(i * 2, 2), 16)).ToArray()
        Dim count As Integer = bytes.Length + 1
        Dim sum As Integer = count + bytes.Sum(Function(b) CInt(b))
        Return "S" & type & count.ToString("X2") & body & ((Not sum) And &HFF).ToString("X2")
    End Function

    ''' <summary>A .mot file holding data (hex) at each 24-bit address given.</summary>
    Public Function WriteFile(ByVal ParamArray data() As KeyValuePair(Of Integer, String)) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".mot")
        File.WriteAllLines(path, data.Select(Function(d) Record("2", d.Key.ToString("X6") & d.Value)).Concat({Record("8", "000000")}))
        Return path
    End Function

End Module
