''' <summary>
''' Starts the stand-in for the I/O device on the port given as the first argument (default
''' 49153). Each line typed (0 to 3) sets its input register.
''' </summary>
Module Program
    Sub Main(ByVal args() As String)
        Dim device As New Device(If(args.Length > 0, CInt(args(0)), 49153))
        Console.WriteLine("I/O device stand-in on 127.0.0.1:" & device.Port & "; type 0 to 3 to set the inputs")
        Dim line As String = Console.ReadLine()
        While line IsNot Nothing
            Dim value As UInt16
            If UInt16.TryParse(line, value) AndAlso value <= 3 Then device.SetInputs(value)
            line = Console.ReadLine()
        End While
    End Sub
End Module
