' Substituto do componente QrCodeImgControl do pacote Gma.QrCodeNet.Encoding, que não é servido
' aqui. Tem só os membros que Util.QRCode chama e entrega a codificação ao pacote QRCoder; a
' imagem é desenhada a partir da matriz de módulos.
Namespace Gma.QrCodeNet.Encoding.Windows.Forms

    Public Class QrCodeImgControl
        Private Const TamanhoModulo As Integer = 4
        Private _Text As String = ""
        Private _LightBrush As Brush = Brushes.White
        Private _Travado As Boolean
        Private _Congelado As Boolean

        ''' <summary>Imagem do código do texto atual, refeita quando não está travado nem congelado.</summary>
        Public Property Image As Image

        Public Property Text As String
            Get
                Return _Text
            End Get
            Set(value As String)
                _Text = value
                Redesenhar()
            End Set
        End Property

        Public Property LightBrush As Brush
            Get
                Return _LightBrush
            End Get
            Set(value As Brush)
                _LightBrush = value
                Redesenhar()
            End Set
        End Property

        ''' <summary>Matriz de módulos do texto atual (True = escuro), com a zona de silêncio.</summary>
        Public Function GetQrMatrix() As Boolean(,)
            Using Gerador As New QRCoder.QRCodeGenerator()
                Dim Linhas = Gerador.CreateQrCode(If(_Text, ""), QRCoder.QRCodeGenerator.ECCLevel.M).ModuleMatrix
                Dim Matriz(Linhas.Count - 1, Linhas.Count - 1) As Boolean
                For Y As Integer = 0 To Linhas.Count - 1
                    For X As Integer = 0 To Linhas.Count - 1
                        Matriz(X, Y) = Linhas(Y)(X)
                    Next
                Next
                Return Matriz
            End Using
        End Function

        Public Sub Lock()
            _Travado = True
        End Sub

        Public Sub UnLock()
            _Travado = False
            Redesenhar()
        End Sub

        Public Sub Freeze()
            _Congelado = True
        End Sub

        Public Sub UnFreeze()
            _Congelado = False
            Redesenhar()
        End Sub

        Private Sub Redesenhar()
            If _Travado OrElse _Congelado Then Exit Sub
            Dim Matriz = GetQrMatrix()
            Dim Lado As Integer = Matriz.GetLength(0)
            Dim Imagem As New Bitmap(Lado * TamanhoModulo, Lado * TamanhoModulo)
            Using Tela As Graphics = Graphics.FromImage(Imagem)
                Tela.FillRectangle(_LightBrush, 0, 0, Imagem.Width, Imagem.Height)
                For X As Integer = 0 To Lado - 1
                    For Y As Integer = 0 To Lado - 1
                        If Matriz(X, Y) Then Tela.FillRectangle(Brushes.Black, X * TamanhoModulo, Y * TamanhoModulo, TamanhoModulo, TamanhoModulo)
                    Next
                Next
            End Using
            Image = Imagem
        End Sub
    End Class

End Namespace
