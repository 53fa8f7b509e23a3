Imports System.Reflection

''' <summary>
''' Base of every test class. The program keeps Default.txt and Demodata.dat beside
''' Application.ExecutablePath, which under the test runner is the runner's folder, so Default.txt
''' goes to a folder of the test run's own and Demodata.dat is the one shipped beside the program.
''' </summary>
<Collection("Programm")>
Public MustInherit Class ProgrammTest
    Protected Shared ReadOnly Ordner As String = IO.Path.Combine(IO.Path.GetTempPath(), "DASNT3.Tests")

    Public Sub New()
        IO.Directory.CreateDirectory(Ordner)
        Defaultdateiname = IO.Path.Combine(Ordner, "Default.txt")
        Demodateiname = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(MainFrm).Assembly.Location), "Demodata.dat")
        ErzeugeDefaultDatei()
        LeseIni()
        InitKanaldaten()
    End Sub

    Friend Shared ReadOnly Property Formulare As Global.DASNT3.My.MyProject.MyForms
        Get
            Return Global.DASNT3.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' Calls a private handler of the program, as its timer, button or menu does.
    ''' </summary>
    Protected Shared Function Rufe(ByVal Ziel As Object, ByVal Name As String, ByVal ParamArray Argumente() As Object) As Object
        Return Ziel.GetType().GetMethod(Name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Ziel, Argumente)
    End Function

    Protected Shared Function Feld(ByVal Ziel As Object, ByVal Name As String) As Object
        Return Ziel.GetType().GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Ziel)
    End Function
End Class
