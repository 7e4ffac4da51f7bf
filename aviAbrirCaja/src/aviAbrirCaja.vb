' Shows a live clock and a Spanish long date, rebuilt on each timer tick. Load and the button only
' record a pending state in iAbertura, which the next tick turns into a background color and
' clears.
Imports clsProcGenerales
Imports evdeRia
Public Class aviAbrirCaja
  Dim mDiasSemana As String = "Domingo,Lunes,Martes,Miércoles,Jueves,Viernes,Sábado"
  Dim mMeses As String = "Enero,Febrero,Marzo,Abril,Mayo,Junio,Julio,Agosto,Septiembre,Octubre,Noviembre,Diciembre"
  Dim iAbertura As Byte

  Private Sub aviAbrirCaja_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    iAbertura = 1
  End Sub
  Private Sub btnAbrirCaja_Click(sender As Object, e As EventArgs) Handles btnAbrirCaja.Click
    iAbertura = 2
  End Sub

  Private Sub timReloj_Tick(sender As Object, e As EventArgs) Handles timReloj.Tick
    Dim mFecha As String
    ' DayOfWeek counts Sunday as 0, so adding 1 lines it up with Domingo, the first name in the
    ' list.
    Dim iDOWeek As Int16 = Date.Now.DayOfWeek
    mFecha = sGetimItemDeLista(mDiasSemana, iDOWeek + 1) & ", " & sGetimDia(Date.Now.Day, 5) & " de " & sGetimItemDeLista(mMeses, Date.Now.Month) & " de " & Date.Now.Year
    Me.lblHora.Text = Date.Now.ToString(" hh:mm:ss tt")
    Me.lblFecha.Text = mFecha.ToLower
    Select Case iAbertura
      Case 1
        Me.BackColor = Color.Gray
        iAbertura = 0
      Case 2
        Me.BackColor = Color.LightGray
        iAbertura = 0
    End Select
  End Sub
End Class
