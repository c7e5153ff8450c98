Public Class Dialog1

    Dim configuracion As New My.MySettings
    Dim paso As Short = 0 'Lleva el paso de la explicacion que se muestra

    Private Sub Dialog1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MainForm.directorioAyuda.Text = Application.StartupPath

        ' saludo is shown now; paso names the next page, so paso=1 loads saludo2.
        paso = 1 'El proximo paso. Ahora paso el 1

        Dim sa As String = My.Resources.saludo ' Explicacion a mostrar

        WebBrowser1.DocumentText = sa   'La explicacion la cargo en el webBrowser

    End Sub


    'Siguiente o Continuar
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        If CheckBox.Checked Then 'Si esta tildado

            ' Saved before the main window opens.
            configuracion.VerExplicacion = False
            configuracion.Save()

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Visible = False
            Try
                ' ShowDialog blocks until the main window closes, so this dialog stays hidden and
                ' is closed only after that.
                MainForm.ShowDialog()
                Me.Close()
            Catch ex As Exception
                MsgBox("Ha ocurrido un error imprevisto. Cerrando la aplicacion", MsgBoxStyle.Exclamation, "Error imprevisto")
                Principal.CerrarAplicacion()
            End Try

        Else 'Si no esta tildado el chackBox

            Dim str As String = Nothing

            Select Case paso 'Dependiendo del paso del tutorial se muestra una explicacion diferente
                Case 1
                    str = My.Resources.saludo2
                Case 2
                    str = My.Resources.saludo3
                Case 3
                    str = My.Resources.saludo4

                Case 4
                    str = My.Resources.saludo5

                Case 5
                    Me.Visible = False
                    ' Reset to 0 so the increment below leaves paso at 1, and a further click would
                    ' start the tour again from saludo2.
                    paso = 0
                    Try
                        MainForm.ShowDialog()
                        Me.Close()
                    Catch ex As Exception
                        MsgBox("Ha ocurrido un error imprevisto. Cerrando la aplicacion", MsgBoxStyle.Exclamation, "Error imprevisto")
                        Principal.CerrarAplicacion()
                    End Try
            End Select

            WebBrowser1.DocumentText = str

            ' After case 4 this makes paso 5, so the next click opens the main window instead of
            ' another page.
            paso = paso + 1
        End If

    End Sub


    'Saltar
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Visible = False
        Try
            MainForm.ShowDialog()
            Me.Close()
        Catch ex As Exception
            MsgBox("Ha ocurrido un error imprevisto. Cerrando la aplicacion", MsgBoxStyle.Exclamation, "Error imprevisto")
            Principal.CerrarAplicacion()
        End Try
    End Sub


End Class
