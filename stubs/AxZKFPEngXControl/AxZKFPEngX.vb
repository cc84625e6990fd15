' Stand-in for the fingerprint scanner and its ActiveX control (AxZKFPEngX), which can't be had
' here. The finger on the scanner is the file named by the environment variable ZKFP_DEDO, else
' dedo.txt beside this assembly: its first line is the template the reading gives, its second
' line the reading's quality. With no such file the capture fails. The image is a blank
' placeholder.
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms

Public Class IZKFPEngXEvents_OnCaptureEvent
    Public actionResult As Boolean

    Public Sub New(actionResult As Boolean)
        Me.actionResult = actionResult
    End Sub
End Class

Public Class IZKFPEngXEvents_OnFeatureInfoEvent
    Public aQuality As Integer

    Public Sub New(aQuality As Integer)
        Me.aQuality = aQuality
    End Sub
End Class

Public Class AxZKFPEngX
    Inherits Control
    Implements ISupportInitialize

    Private m_iniciado As Boolean
    Private m_template As String

    Public Event OnCapture(sender As Object, e As IZKFPEngXEvents_OnCaptureEvent)
    Public Event OnFeatureInfo(sender As Object, e As IZKFPEngXEvents_OnFeatureInfoEvent)

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property OcxState As AxHost.State

    Public ReadOnly Property LastQuality As Integer

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Public Function InitEngine() As Integer
        m_iniciado = True
        Return 0
    End Function

    Public Sub EndEngine()
        m_iniciado = False
    End Sub

    Public Sub CancelCapture()
    End Sub

    ''' <summary>
    ''' Reads the finger now on the scanner and raises OnFeatureInfo and OnCapture on this
    ''' control's own thread, as the ActiveX control does, whatever thread calls it.
    ''' </summary>
    Public Sub BeginCapture()
        Dim arquivo = Environment.GetEnvironmentVariable("ZKFP_DEDO")
        If String.IsNullOrEmpty(arquivo) Then arquivo = Path.Combine(Path.GetDirectoryName(GetType(AxZKFPEngX).Assembly.Location), "dedo.txt")
        Dim leitura = If(m_iniciado AndAlso File.Exists(arquivo), File.ReadAllLines(arquivo), New String() {})
        Dim lido = leitura.Length >= 2 AndAlso leitura(0).Trim() <> ""

        BeginInvoke(New MethodInvoker(
            Sub()
                If lido Then
                    m_template = leitura(0).Trim()
                    _LastQuality = CInt(leitura(1))
                    RaiseEvent OnFeatureInfo(Me, New IZKFPEngXEvents_OnFeatureInfoEvent(If(_LastQuality > 0, 0, 1)))
                End If
                RaiseEvent OnCapture(Me, New IZKFPEngXEvents_OnCaptureEvent(lido))
            End Sub))
    End Sub

    Public Function GetTemplateAsString() As String
        Return m_template
    End Function

    Public Function VerFingerFromStr(templateRegistrado As String, templateVerificado As String, aprender As Boolean, alterado As Boolean) As Boolean
        Return templateRegistrado IsNot Nothing AndAlso templateRegistrado.Trim() = templateVerificado?.Trim()
    End Function

    Public Function GetFingerImage(ByRef imagem As Object) As Boolean
        Using bitmap As New Bitmap(87, 100), fluxo As New MemoryStream()
            Graphics.FromImage(bitmap).Clear(Color.White)
            bitmap.Save(fluxo, Imaging.ImageFormat.Png)
            imagem = fluxo.ToArray()
        End Using
        Return True
    End Function

End Class
