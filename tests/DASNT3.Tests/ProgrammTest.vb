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

    ''' <summary>
    ''' The hex text that MainFrm.SerialPort1_DataReceived makes of the bytes.
    ''' </summary>
    Protected Shared Function HexText(ByVal Bytes As IEnumerable(Of Byte)) As String
        Return String.Concat(Bytes.Select(Function(b) b.ToString("X2")))
    End Function

    ''' <summary>
    ''' FF FF, 38 big-endian words (word k = Felder(k - 1), the rest 0), FF FF.
    ''' </summary>
    Protected Shared Function BinaerRahmen(ByVal ParamArray Felder() As Integer) As String
        Dim Bytes As New List(Of Byte) From {&HFF, &HFF}
        For k As Integer = 0 To 37
            Dim Wert As Integer = If(k < Felder.Length, Felder(k), 0)
            Bytes.Add(CByte(Wert >> 8))
            Bytes.Add(CByte(Wert And &HFF))
        Next
        Bytes.AddRange({&HFF, &HFF})
        Return HexText(Bytes)
    End Function

    Protected Shared Sub Tick(ByVal Debug As RawDataFrm)
        Rufe(Debug, "Timer1_Tick", Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Runs Aktion once, from the message loop of the modal dialog that the next call opens, as
    ''' the user who answers that dialog.
    ''' </summary>
    Protected Shared Sub Beantworte(ByVal Aktion As Action)
        Dim Uhr As New Timer With {.Interval = 100}
        AddHandler Uhr.Tick, Sub()
                                 Uhr.Stop()
                                 Aktion()
                             End Sub
        Uhr.Start()
    End Sub

    ''' <summary>
    ''' Clicks the button with this text on the topmost open form, a dialog of Mono's own.
    ''' </summary>
    Protected Shared Sub Klicke(ByVal Text As String)
        Finde(Application.OpenForms(Application.OpenForms.Count - 1), Text).PerformClick()
    End Sub

    Private Shared Function Finde(ByVal Behaelter As Control, ByVal Text As String) As Button
        For Each Element As Control In Behaelter.Controls
            If TypeOf Element Is Button AndAlso Element.Text = Text Then Return Element
            Dim Gefunden As Button = Finde(Element, Text)
            If Gefunden IsNot Nothing Then Return Gefunden
        Next
        Return Nothing
    End Function

    Protected Shared Function Feld(ByVal Ziel As Object, ByVal Name As String) As Object
        Return Ziel.GetType().GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Ziel)
    End Function
End Class
