''' <summary>
''' Settings dialog that loads the shared printer and hospital values into its controls, can
''' overwrite the hospital fields with values fetched by the ORCA calls, and on Save copies the
''' controls back into the shared variables, calls Put_Sys and closes; Cancel closes without copying
''' anything back.
''' </summary>
Public Class frmOption

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

    Private Sub cmdORCA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdORCA.Click
        Dim r As Integer

        '医療機関情報を取得
        r = ORCA_GET_HospitalData1()
        r = ORCA_GET_HospitalData2()

        ' The fetched values only reach the shared settings if the user then clicks Save.
        txtAddress.Text = strORCAHospitalAddress
        txtName.Text = strORCAHospitalName
        txtTEL.Text = strORCAHospitalTel
        txtKen.Text = strORCAHospitalKenCode
        txtTen.Text = strORCAHospitalTensu
        txtCode.Text = strORCAHospitalCode
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim r As Integer

        ' The shared variables are assigned before Put_Sys runs, so Put_Sys sees the edited
        ' values.
        strPrinterName = cmbPrinter.Text
        strHospAddress = txtAddress.Text
        strHospName = txtName.Text
        strHospTel = txtTEL.Text
        strHospKen = txtKen.Text
        strHospTen = txtTen.Text
        strHospCode = txtCode.Text

        r = Put_Sys()

        Close()
    End Sub

    Private Sub frmOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim r As Integer

        Icon = My.Forms.frmMain.Icon

        ' The printer list is filled first, then the stored printer name is set as the combo text.
        r = Add_PrinterName2WAKOComb(cmbPrinter)

        cmbPrinter.Text = strPrinterName

        txtAddress.Text = strHospAddress
        txtName.Text = strHospName
        txtTEL.Text = strHospTel
        txtKen.Text = strHospKen
        txtTen.Text = strHospTen
        txtCode.Text = strHospCode
    End Sub
End Class
