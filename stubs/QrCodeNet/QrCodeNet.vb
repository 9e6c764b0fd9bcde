' Stand-in for QrCode.Net (Gma.QrCodeNet.Encoding): the encoder and image renderer that
' frmReciboNomina uses, encoding with QRCoder and drawing with System.Drawing.
Imports System.Collections
Imports System.Drawing.Imaging
Imports System.IO
Imports QRCoder

Namespace Gma.QrCodeNet.Encoding

    Public Enum ErrorCorrectionLevel
        L
        M
        Q
        H
    End Enum

    Public Class QrEncoder
        Private ReadOnly level As ErrorCorrectionLevel

        Public Sub New(level As ErrorCorrectionLevel)
            Me.level = level
        End Sub

        Public Function Encode(content As String) As QrCode
            Dim ecc As QRCodeGenerator.ECCLevel = [Enum].Parse(GetType(QRCodeGenerator.ECCLevel), level.ToString())
            Return New QrCode(New BitMatrix(QRCodeGenerator.GenerateQrCode(content, ecc).ModuleMatrix))
        End Function
    End Class

    Public Class QrCode
        Public ReadOnly Property Matrix As BitMatrix

        Friend Sub New(matrix As BitMatrix)
            Me.Matrix = matrix
        End Sub
    End Class

    ' The dark (True) and light modules of a code, quiet zone included.
    Public Class BitMatrix
        Private ReadOnly rows As List(Of BitArray)

        Friend Sub New(rows As List(Of BitArray))
            Me.rows = rows
        End Sub

        Public ReadOnly Property Width As Integer
            Get
                Return rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(x As Integer, y As Integer) As Boolean
            Get
                Return rows(y)(x)
            End Get
        End Property
    End Class

End Namespace

Namespace Gma.QrCodeNet.Encoding.Windows.Controls

    Public Class Renderer
        Private ReadOnly moduleSize As Integer
        Private ReadOnly dark, light As Brush

        Public Sub New(moduleSize As Integer, darkBrush As Brush, lightBrush As Brush)
            Me.moduleSize = moduleSize
            dark = darkBrush
            light = lightBrush
        End Sub

        ' Draws each module as a moduleSize square and writes the image in the given format.
        Public Sub CreateImageFile(matrix As BitMatrix, fileName As String, format As ImageFormat)
            Dim n As Integer = matrix.Width * moduleSize
            Using bmp As New Bitmap(n, n), g As Graphics = Graphics.FromImage(bmp), f As FileStream = File.Create(fileName)
                g.FillRectangle(light, 0, 0, n, n)
                For y As Integer = 0 To matrix.Width - 1
                    For x As Integer = 0 To matrix.Width - 1
                        If matrix(x, y) Then g.FillRectangle(dark, x * moduleSize, y * moduleSize, moduleSize, moduleSize)
                    Next
                Next
                bmp.Save(f, format)
            End Using
        End Sub
    End Class

End Namespace
