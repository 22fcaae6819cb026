''' <summary>
''' Lets the user choose which users take part in the notes module. The left list always holds every
''' user in dicUsuariosEjecucion. The right list starts from the stored comma-separated user ids, or
''' from every user if nothing is stored. Add and delete change the right list only. Saving joins
''' its keys with commas, writes them to configuration, sets SeGrabo and closes the form, so callers
''' can read SeGrabo afterwards to learn whether anything was saved.
''' </summary>
Public Class FormNotasConfig
  Public Property SeGrabo As Boolean = False
  Private Const ccOculto As String = "_OCULTO"
  Private Sub FormNotasConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    For Each par As KeyValuePair(Of Integer, String) In dicUsuariosEjecucion
      ListBoxHabilitados.Items.Add(par)
    Next

    ListBoxHabilitados.DisplayMember = "Value"
    ListBoxHabilitados.ValueMember = "Key"

    CargarUsuariosNotas()
  End Sub

  Private Sub CargarUsuariosNotas()

    Cursor = Cursors.WaitCursor

    If ListBoxNotas.Items.Count > 0 Then
      ListBoxNotas.Items.Clear()
    End If

    ' A missing or empty stored value means no selection was saved, so every user is listed.
    Dim Usuarios As String = pConfiguracion.VerticalExiste(ccLanteVia, "USUARIOS MODULO NOTAS", Nothing, "TEXT", ccOculto)
    If String.IsNullOrEmpty(Usuarios) Then
      For Each par As KeyValuePair(Of Integer, String) In dicUsuariosEjecucion
        ListBoxNotas.Items.Add(par)
      Next

      ListBoxNotas.DisplayMember = "Value"
      ListBoxNotas.ValueMember = "Key"

    Else
      Dim arrUsuarios As String() = Usuarios.Split(","c)
      For Each par As KeyValuePair(Of Integer, String) In dicUsuariosEjecucion
        ' Matching compares each key's string form with the stored pieces exactly, e.g. stored
        ' "3,7" keeps only users 3 and 7.
        If Array.IndexOf(arrUsuarios, par.Key.ToString()) > -1 Then
          ListBoxNotas.Items.Add(par)
        End If

      Next

      ListBoxNotas.DisplayMember = "Value"
      ListBoxNotas.ValueMember = "Key"

    End If

    Cursor = Cursors.Default

  End Sub

  Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
    Me.Close()
  End Sub

  Private Sub ButtonAdd_Click(sender As Object, e As EventArgs) Handles ButtonAdd.Click
    For Each item As KeyValuePair(Of Integer, String) In ListBoxHabilitados.SelectedItems
      ' KeyValuePair compares by value, so a user already listed is not added twice.
      If Not ListBoxNotas.Items.Contains(item) Then
        ListBoxNotas.Items.Add(item)
      End If
    Next

    ListBoxHabilitados.SelectedItems.Clear()
  End Sub

  Private Sub ButtonDelete_Click(sender As Object, e As EventArgs) Handles ButtonDelete.Click

    ' Selected pairs are copied first because removing from Items while enumerating SelectedItems
    ' would change the collection being iterated.
    Dim arrItems As New List(Of KeyValuePair(Of Integer, String))
    For Each par As KeyValuePair(Of Integer, String) In ListBoxNotas.SelectedItems
      arrItems.Add(par)
    Next

    ListBoxNotas.SelectedItems.Clear()

    If arrItems.Count > 0 Then
      For Each par As KeyValuePair(Of Integer, String) In arrItems
        ListBoxNotas.Items.Remove(par)
      Next
    End If

  End Sub

  Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click
    Cursor = Cursors.WaitCursor
    Dim strUsuarios As String = ""
    For Each par As KeyValuePair(Of Integer, String) In ListBoxNotas.Items
      ' Example: keys 4, 9 and 12 give "4,9,12"; an empty list saves an empty string, which the
      ' next load treats as all users.
      If String.IsNullOrEmpty(strUsuarios) Then
        strUsuarios = par.Key.ToString()
      Else
        strUsuarios = strUsuarios + String.Format(",{0}", par.Key.ToString())
      End If
    Next

    pConfiguracion.VerticalSet("USUARIOS MODULO NOTAS", ccOculto, "TEXT") = strUsuarios
    SeGrabo = True
    Me.Close()

    Cursor = Cursors.Default

  End Sub
End Class
