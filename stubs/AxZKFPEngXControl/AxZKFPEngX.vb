' Stand-in for the fingerprint scanner and its ActiveX control (AxZKFPEngX), which can't be had
' here. The finger on the scanner is the file named by the environment variable ZKFP_DEDO, else
' dedo.txt beside this assembly: its first line is the template the reading gives, its second
' line the reading's quality. While a capture runs, each time the file is written anew a finger
' is placed and read. The image is a blank placeholder.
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
    Private m_capturando As Boolean
    Private m_ultimaLeitura As Date
    Private m_template As String
    Private WithEvents m_leitor As New Timer() With {.Interval = 100, .Enabled = True}

    Public Event OnCapture(sender As Object, e As IZKFPEngXEvents_OnCaptureEvent)
    Public Event OnFeatureInfo(sender As Object, e As IZKFPEngXEvents_OnFeatureInfoEvent)

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property OcxState As AxHost.State

    Public ReadOnly Property LastQuality As Integer

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then m_leitor.Dispose()
        MyBase.Dispose(disposing)
    End Sub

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
        m_capturando = False
    End Sub

    Public Sub CancelCapture()
        m_capturando = False
    End Sub

    ''' <summary>
    ''' Starts reading: the finger now on the scanner, then each one placed later, is read on this
    ''' control's own thread, which raises OnFeatureInfo and OnCapture, whatever thread calls this.
    ''' </summary>
    Public Sub BeginCapture()
        m_ultimaLeitura = Date.MinValue
        m_capturando = m_iniciado
    End Sub

    Private Sub m_leitor_Tick(sender As Object, e As EventArgs) Handles m_leitor.Tick
        Dim arquivo = Environment.GetEnvironmentVariable("ZKFP_DEDO")
        If String.IsNullOrEmpty(arquivo) Then arquivo = Path.Combine(Path.GetDirectoryName(GetType(AxZKFPEngX).Assembly.Location), "dedo.txt")
        If Not m_capturando OrElse Not File.Exists(arquivo) OrElse File.GetLastWriteTimeUtc(arquivo) = m_ultimaLeitura Then Return

        m_ultimaLeitura = File.GetLastWriteTimeUtc(arquivo)
        Dim leitura = File.ReadAllLines(arquivo)
        Dim lido = leitura.Length >= 2 AndAlso leitura(0).Trim() <> "" AndAlso Integer.TryParse(leitura(1), _LastQuality)
        If lido Then
            m_template = leitura(0).Trim()
            RaiseEvent OnFeatureInfo(Me, New IZKFPEngXEvents_OnFeatureInfoEvent(If(_LastQuality > 0, 0, 1)))
        End If
        RaiseEvent OnCapture(Me, New IZKFPEngXEvents_OnCaptureEvent(lido))
    End Sub

    Public Function GetTemplateAsString() As String
        Return m_template
    End Function

    Public Function VerFingerFromStr(templateRegistrado As String, templateVerificado As String, aprender As Boolean, alterado As Boolean) As Boolean
        Return templateRegistrado IsNot Nothing AndAlso templateRegistrado.Trim() = templateVerificado?.Trim()
    End Function

    Public Function GetFingerImage(ByRef imagem As Object) As Boolean
        Using bitmap As New Bitmap(87, 100), fluxo As New MemoryStream()
            Using desenho = Graphics.FromImage(bitmap)
                desenho.Clear(Color.White)
            End Using
            bitmap.Save(fluxo, Imaging.ImageFormat.Png)
            imagem = fluxo.ToArray()
        End Using
        Return True
    End Function

End Class
