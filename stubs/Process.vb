' Stand-in for System.Diagnostics.Process, compiled into the program only where $(OS) is not
' Windows_NT (a type in source shadows the one in System.dll). Mono's own Start with
' UseShellExecute does not hand a document to the system's opener; it fails with "Access denied"
' for a file that is not executable. This one hands StartInfo.FileName to xdg-open, through
' Mono's own Process. It holds only the members that the program calls.
Namespace Global.System.Diagnostics

    Public Class Process

        Public ReadOnly Property StartInfo As New ProcessStartInfo

        Public Function Start() As Boolean
            Dim Oeffner As New ProcessStartInfo("xdg-open", """" & StartInfo.FileName & """")
            Oeffner.UseShellExecute = False
            Dim MonoProcess As Type = GetType(ProcessStartInfo).Assembly.GetType("System.Diagnostics.Process")
            Return MonoProcess.GetMethod("Start", New Type() {GetType(ProcessStartInfo)}).Invoke(Nothing, New Object() {Oeffner}) IsNot Nothing
        End Function
    End Class

End Namespace
