''' <summary>
''' Displays a list of images one at a time, stepping backward or forward with wrap-around through
''' two buttons or the Left and Right arrow keys. The caller fills listimagenes, idactual and
''' dtfiles before the form loads. When an image's Tag holds a string dictionary, its "descripcion"
''' goes to Label1, and its "idarchivo" is looked up by id in dtfiles to show that row's
''' fecha_creacion in Label2. Untagged images blank both labels.
''' </summary>
Public Class FormArticuloImagenVsor
    Public dicimagenes As Dictionary(Of Integer, Image)
    Public listimagenes As List(Of Image)
    Public idactual As Integer
    Dim propiedades As New Dictionary(Of String, String)
    Public dtfiles As DataTable
    Private Sub FormArticuloImagenVsor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
        PictureBox1.Image = listimagenes(idactual)
        If Not IsNothing(PictureBox1.Image.Tag) Then
            propiedades = CType(PictureBox1.Image.Tag, Dictionary(Of String, String))
            ConsultaArchivo()
        End If
    End Sub

    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click
        ' Wraps from the first image to the last: with 5 images, index 0 becomes -1 and is then
        ' reset to 4.
        idactual -= 1
        If idactual = -1 Then
            PictureBox1.Image = listimagenes(listimagenes.Count - 1)
            idactual = listimagenes.Count - 1
        Else
            PictureBox1.Image = listimagenes(idactual)
        End If
        If Not IsNothing(PictureBox1.Image.Tag) Then
            ConsultaArchivo()
        Else
            Label1.Text = ""
            Label2.Text = ""
        End If

    End Sub

    Private Sub ButtonX2_Click(sender As Object, e As EventArgs) Handles ButtonX2.Click
        ' Wraps from the last image to the first: with 5 images, index 4 goes back to 0.
        If idactual + 1 = listimagenes.Count Then
            idactual = 0
        Else
            idactual += 1
        End If
        PictureBox1.Image = listimagenes(idactual)
        If Not IsNothing(PictureBox1.Image.Tag) Then
            ConsultaArchivo()
        Else
            Label1.Text = ""
            Label2.Text = ""
        End If
    End Sub

    Private Sub PictureBox1_LoadCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles PictureBox1.LoadCompleted

    End Sub

    Private Sub ConsultaArchivo()
        If Not IsNothing(PictureBox1.Image.Tag) Then
            propiedades = CType(PictureBox1.Image.Tag, Dictionary(Of String, String))
            Label1.Text = propiedades("descripcion")
            Label2.Text = ""
            ' Label2 stays empty, as set just above, when no dtfiles row matches idarchivo.
            Dim rows() As DataRow = dtfiles.Select("id=" & propiedades("idarchivo"))
            If Not IsNothing(rows) AndAlso rows.Length > 0 Then
                Dim d As Date = CDate(rows(0)("fecha_creacion"))
                Label2.Text = d.ToString()
            End If


        End If
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

        ' Arrow keys are handled here so they reach the navigation buttons even while another
        ' control has focus; returning True marks the key as consumed.
        If keyData = Keys.Left Then

            ButtonX1.Focus()
            ButtonX1.PerformClick()
            Return True
        ElseIf keyData = Keys.Right Then

            ButtonX2.Focus()
            ButtonX2.PerformClick()
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function
End Class
