' Turns the inputs on this configuration form into the source text of a MainConfig class, shows it
' in TxtBox5 and copies it to the clipboard, and keeps the form's dependent controls in step.
' Generation checks fields in a fixed order. At the first missing required value it fills in a
' suggestion or moves focus, then returns without any output, so the user must click again. Combo
' boxes are cast by index to enums for checks and written by their text as enum member names. The
' two only agree when the item order matches the enum order. The wallpaper colour handlers share
' WallcolorsCustom and refresh one preview through updateWPColors.
Imports HisabSys
Imports System.Windows.Forms
Imports System.Drawing

Namespace HisabSys
Partial Friend Class frmConfig
	Inherits oFormBase

	''' <summary>
	''' Builds the generated statements in s as a With block on a Config.Init object. An early
	''' Return at any check leaves TxtBox5, the clipboard and WAIT_MSG unchanged.
	''' </summary>
	Private Sub GenCode2nd()
		MkWallColor()

		Dim s As String : s = ""

		#Region "Code Mode Main Config ...."

		' The generated class keeps this placeholder constant and passes it both to Config.Init
		' and to the Options setters further down, so one edit in the output covers every use.
		s = "Private Const s_go As String = ""Put your security code here""" & vbCrLf
		s &= "Public Shared Sub Config()" & vbCrLf
		s &= "Dim go As New Config.Init(s_go)" & vbCrLf : s &= vbCrLf
		s &= "With go" & vbCrLf

			Dim this As String : this = ""

			' The first text box is required. When it is empty, the btnFolder click handler runs
			' and generation stops, so the user must press the code button again after choosing.
			If ( IsEmpty(TxtBoxHint1.Text.Trim) ) Then btnFolder.PerformClick() : TxtBoxHint1.Focus() : Return
			' An empty name gets a placeholder that is selected, ready to overwrite, and the user
			' is sent back to confirm it.
			If ( IsEmpty(TxtBoxHint2.Text.Trim) ) Then TxtBoxHint2.Text = "Untitled Application" : TxtBoxHint2.Focus() : TxtBoxHint2.SelectAll() : Return

			' The Phones region is written only if at least one phone field has content. For
			' example, only TxtBoxNum2 = "5" gives a region holding the single line .PhoneSms = 5.
			Dim tHints As String : tHints = ""
			If (Not TxtBoxHint12.IsEmpty) Then
				' The landline value is wrapped in quotes as a string literal. The SMS value below
				' is written bare, as a number.
				tHints &= vbTab & ".PhoneLand = """ & TxtBoxHint12.Text.ToString() & """"
			End If
			If (Not TxtBoxNum2.IsEmpty) Then
				' IIf adds a line break only when the landline line is already present, so the two
				' assignments never run together and no blank line starts the region.
				tHints += IIf(IsEmpty(tHints), "", vbCrLf) + vbTab + ".PhoneSms = " + TxtBoxNum2.Text.ToString()
			End If
			If (Not IsEmpty(tHints)) Then
				tHints = "#Region ""Phones""" & vbCrLf & tHints
				tHints &= vbCrLf & "#End Region'-- Phones" & vbCrLf & vbCrLf
			End If
			s &= tHints 

			' Both values go in as quoted literals in the order given. For example, "C:\App" and
			' "Ledger" produce .SetProductName("C:\App","Ledger").
			this = """" & TxtBoxHint1.Text.Trim & """,""" & TxtBoxHint2.Text.Trim & """"
			s &= SPC10 & ".SetProductName(" & this & ")" & vbCrLf


			this = ""
			If (TxtBoxDt1.IsEmpty) Then TxtBoxDt1.Focus() : Return
			' An empty key is filled from Authentication.Master.cKeyValue and generation stops so
			' the user can review it. The length rule below is checked on the trimmed text.
			If (IsEmpty(TxtBoxHint3.Text.Trim)) Then TxtBoxHint3.Text = Authentication.Master.cKeyValue.Clone : TxtBoxHint3.Focus() : Return
			If (TxtBoxHint3.Text.Trim.Length < 12) Then TxtBoxHint3.Focus() : ZENVAREX.Dialog.Splash(Me, "Must be 12 or more characters long.", New Size(200, 50), 1.0F, "") : Return
			' The authoring mode name comes from the Cbo2 text. The date is formatted by
			' oLIB.Dates.DTOS and the result trimmed before quoting.
			this = "eAuthoringMode." & Cbo2.Text.Trim & ",""" & oLIB.Dates.DTOS(CDate(TxtBoxDt1.Value)).Trim & """,""" & TxtBoxHint3.Text.Trim & """"
			s &= SPC10 & ".SetAuthentication(" & this & ")" & vbCrLf


			' Val reads the leading numeric part of the text, so "abc" gives 0 and "3.7" converts
			' to 4 when stored in Int32. Either result then goes through the minimum below.
			Dim iVal As Int32 = Val(TxtBoxNum1.Text.ToString())
			' Every mode other than index 0 requires an app-lock name and password. Only
			' HisabKeyGen also requires TxtBoxNum1. Each missing value is filled with a suggestion
			' and generation stops.
			If (CType(Cbo2.SelectedIndex, eAuthoringMode) <> 0) Then
					If (IsEmpty(TxtBoxHint4.Text.Trim)) Then
						' The suggested name is the product name with a suffix, so "Ledger"
						' becomes "LedgerV1.NET.4.5.2".
						TxtBoxHint4.Text = TxtBoxHint2.Text.Trim & "V1.NET.4.5.2"
						TxtBoxHint4.Focus() : TxtBoxHint4.SelectAll() : Return
					End If
					If (IsEmpty(TxtBoxHint5.Text.Trim)) Then
						TxtBoxHint5.Text = "PUT-APP-LOCK-PASSWORD-HERE"
						TxtBoxHint5.Focus() : TxtBoxHint5.SelectAll() : Return
					End If
					If (CType(Cbo2.SelectedIndex, eAuthoringMode) = eAuthoringMode.HisabKeyGen) Then
						If (TxtBoxNum1.IsEmpty) Then
							' The default 56478 is only written into the box. The Return discards
							' it from iVal, and it is read again by Val on the next click.
							iVal = 56478 : TxtBoxNum1.Text = CStr(iVal)
							TxtBoxNum1.Focus() : TxtBoxNum1.SelectAll() : Return
						End If
					End If
			End If

			' In mode 0 these boxes were cleared by Cbo2_SelectedIndexChanged, so the output gets
			' empty string literals.
			Dim thisName As String = """" & TxtBoxHint4.Text.Trim & """"
			Dim thisPwd As String = """" & TxtBoxHint5.Text.Trim & """"

			' The count written is never below 2. For example, mode 0 leaves TxtBoxNum1 at "0",
			' and 2 is emitted.
			If (iVal < 2) Then iVal = 2
			s &= SPC10 & ".SetAppLockData(" & thisName & "," & thisPwd & "," & iVal.ToString & ")" & vbCrLf


			' Skin index 1 counts as the default and is left out. Any other index writes the
			' member name from the combo text.
			If (Cbo3.SelectedIndex <> 1) Then '-- if not default
				s &= SPC10 & ".SetSkin = eSkin." + Cbo3.Text.ToString().Trim() + vbCrLf
			End If

			' A custom theme opens frmThemeMaker modally with IsConfigCode forced on and hidden.
			' Whatever its TxtBox1 holds is pasted in as a statement, and empty text falls back to
			' eTheme.Custom.
			If (SetThemeCustom.Checked) Then
				Dim sCode As String : sCode = ""
				Dim dlg As New frmThemeMaker
				dlg.IsConfigCode.Checked = True : dlg.IsConfigCode.Visible = False
				' TxtBox1 must be read before Dispose, because the dialog's controls are released
				' with it.
				dlg.ShowDialog() : sCode = dlg.TxtBox1.Text : dlg.Dispose() : dlg = Nothing
				If (Not IsEmpty(sCode)) Then
					s &= SPC10 & sCode & vbCrLf
				Else
					s &= SPC10 & ".SetTheme = eTheme.Custom" & vbCrLf
				End If
			Else
				' Theme index 0 is the default and is left out of the output.
				If (Cbo4.SelectedIndex <> 0) Then '-- if not default
					s &= SPC10 & ".SetTheme = eTheme." + Cbo4.Text.ToString().Trim() + vbCrLf
				End If
			End If

			' These Options lines are written only when a checkbox differs from the current
			' SystemData.Options value. Submit at the end passes both flags again either way.
			If (SupportLogin.Checked <> SystemData.Options.SupportLogin) Then '-- if not default
				s &= SPC10 & "SystemData.Master.Options.SupportLogin(s_go) = " & SupportLogin.Checked.ToString & vbCrLf
			End If
			If (SupportCompanyOpen.Checked <> SystemData.Options.SupportCompanyOpen) Then '-- if not default
				s &= SPC10 & "SystemData.Master.Options.SupportCompanyOpen(s_go) = " & SupportCompanyOpen.Checked.ToString & vbCrLf
			End If


			' The system database type line is always written, taken from the Cbo5 text.
			this = "eDataBaseTyp." & Cbo5.Text.Trim
			s &= SPC10 & ".SetSysDatabaseType(" & this & ")" & vbCrLf


			Dim sSysFile As String : sSysFile = ""
			Dim sSysPath As String : sSysPath = ""
			Dim sSysFilePwd As String : sSysFilePwd = ""

			this = ""
			' SetSysFile is written only when a file is given. An empty password needs
			' confirmation. Answering No restores the password from SystemData.Master.UserData.Pwd
			' and stops; Yes writes an empty literal.
			If (Not IsEmpty(TxtBoxHint6.Text.Trim)) Then
				sSysFile = TxtBoxHint6.Text.Trim

				If (Not sSysFile.ToLower.Contains(SystemData.Master.UserData.DbFileName.ToLower)) Then
				End If
				this = """" & TxtBoxHint6.Text.Trim & """"

				sSysFilePwd = PwdEye1.Text.Trim
				Dim sync As String : sync = ""
				If (IsEmpty(sSysFilePwd)) Then
					If (MessageBox.Show("System Database Pwd is empty!" & vbCrLf & "yet, proceed ?", "SetSysFile", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No) Then
						 PwdEye1.Text = SystemData.Master.UserData.Pwd.Clone : PwdEye1.Focus() : Return
					End If
				End If
				this &= ",""" & PwdEye1.Text.Trim & """"
				s &= SPC10 & ".SetSysFile(" & this & ")" & vbCrLf
			End If

			' The wallpaper is left out when the label is empty or contains the default picture
			' file name, compared case-insensitively as a substring.
			If (Not IsEmpty(LabelSp21.Text.Trim)) Then
				If (Not LabelSp21.Text.Trim.ToLower.Contains(SystemData.WallPaper.PicFileNmDefa.ToLower)) Then
					this = """" & LabelSp21.Text.Trim & """"
					s &= SPC10 & ".SetWallPaper(" & this & ")" & vbCrLf
				End If
			End If

			' Cbo6 picks the business call. MDB writes SetBusiness(path, password); every other
			' type writes SetBusinessServer(type, TxtBoxHint8 value, path, password).
			Dim eDbTyp As eDataBaseTyp = CType(Cbo6.SelectedIndex, eDataBaseTyp)
			Dim sTyp As String : sTyp = ""
			sTyp = "eDataBaseTyp." & Cbo6.Text.Trim
			' These variables are reused from the system file section, so they are reset before
			' the business values are collected.
			sSysPath = "" : sSysFile = "" : sSysFilePwd = ""

			' The TxtBoxHint8 value is read only for server types, the same types for which
			' Cbo6_SelectedIndexChanged shows that box.
			If (Not eDbTyp = eDataBaseTyp.MDB) Then
				If (Not IsEmpty(TxtBoxHint8.Text.Trim)) Then
					sSysPath = TxtBoxHint8.Text.Trim

					If (Not sSysPath.ToLower.Contains(BusinessData.Master.DataFile.ToLower)) Then
					End If

					sSysFile = """" & TxtBoxHint8.Text.Trim & """"

				Else
					' No restores BusinessData.Master.UserId into the box and stops. Yes continues
					' with sSysFile left as an empty string.
					If (MessageBox.Show("UserID is empty!" & vbCrLf & "yet, proceed ?", "BusinessData", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No) Then
						TxtBoxHint8.Text = BusinessData.Master.UserId.Clone : TxtBoxHint8.Focus() : Return
					End If

				End If
			End If

			' The path is cleared again because it still holds the TxtBoxHint8 text. Without this,
			' an empty TxtBoxHint7 would inherit that value as the data path.
			sSysPath = ""
			If (Not IsEmpty(TxtBoxHint7.Text.Trim)) Then
				sSysPath = TxtBoxHint7.Text.Trim

				If (Not sSysPath.ToLower.Contains(BusinessData.Master.DataFile.ToLower)) Then
				End If
				sSysPath = """" & TxtBoxHint7.Text.Trim & """"

			End If
			sSysFilePwd = ""
			' The business password is confirmed for every database type. No restores
			' BusinessData.Master.DataFilePwd and stops.
			If (IsEmpty(PwdEye2.Text.Trim)) Then
				If (MessageBox.Show("Business Database Pwd is empty!" & vbCrLf & "yet, proceed ?", "BusinessData", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No) Then
					 PwdEye2.Text = BusinessData.Master.DataFilePwd.Clone : PwdEye2.Focus() : Return
				End If
			End If
			sSysFilePwd = """" & PwdEye2.Text.Trim & """"
			If (eDbTyp = eDataBaseTyp.MDB) Then
				s &= SPC10 & ".SetBusiness(" & sSysPath & "," & sSysFilePwd & ")" & vbCrLf
			Else
				s &= SPC10 & ".SetBusinessServer(" & sTyp & "," & sSysFile & "," & sSysPath & "," & sSysFilePwd & ")" & vbCrLf
			End If


			' Custom wallpaper colours are written only when WallcolorsCustom is not empty. The
			' four colours go through ToCode, and the fill type and gradient mode are written as
			' member names from the Cbo7 and Cbo8 text.
			If (Not WallcolorsCustom.IsEmpty) Then
				s &= vbCrLf & SPC10 & "DIM lColors = .GetWallpaperColors(" & ToCode(WallcolorsCustom.FillColor) & "," & ToCode(WallcolorsCustom.FillColorA) & "," & ToCode(WallcolorsCustom.FillColorB) & "," & ToCode(WallcolorsCustom.FillColorC) & ",eFillType." & Cbo7.Text.Trim & ",Drawing2D.LinearGradientMode." & Cbo8.Text.Trim & ")" & vbCrLf
				s &= SPC10 & "SystemData.WallPaper.BackColors.SetCustom = lColors" & vbCrLf
			End If

			' Submit is always the last statement, taking the three checkbox states as literal
			' True or False.
			s &= vbCrLf & SPC10 & "' Submit with parameters (SupportLogin, SupportCoOpen, FormClosePrompt) --- " & vbCrLf
			s &= SPC10 & ".Submit(" & SupportLogin.Checked.ToString & ", " & SupportCompanyOpen.Checked.ToString & ", " & SupportFormClose.Checked.ToString & ")" & vbCrLf & vbCrLf

		s &= "End With '-- go" & vbCrLf
		s &= "End Sub '-- Config" & vbCrLf

		#End Region

		' The displayed file is HEADER1_DT, imports, a notes region, an XML summary and the
		' MainConfig class opening, followed by s and HEADER5_CLASS.
		TxtBox5.Text = (HEADER1_DT & vbCrLf & _
			"Imports HisabSys" & vbCrLf & _
			"Imports System.ComponentModel" & vbCrLf & _
			"Imports System.Windows.Forms" & vbCrLf & _
			"Imports System.Drawing" & vbCrLf & vbCrLf & _
			"#Region ""NOTES""" & vbCrLf & vbCrLf & _
			vbTab & "'Application: " & vbCrLf & _
			vbTab & "'Assembly name = <Specify> " & vbCrLf & _
			vbTab & "'Root name = <Specify> " & vbCrLf & _
			vbTab & "'Target framework = <Select> [e.g. .NET Framework 4.6 or more] " & vbCrLf & _
			vbTab & "'Application type = Class Library " & vbCrLf & _
			vbTab & "'Startup object = (None) " & vbCrLf & vbCrLf & _
			vbTab & "'References: " & vbCrLf & _
			vbTab & "' At least add the followings:- " & vbCrLf & _
			vbTab & "' HisabSys, System, System, System.Core, System.Data, System.Net.Http, System.Xml, System.Xml.Linq," & vbCrLf & _
			vbTab & "' System.Windows.Forms, System.Data.DataSetExtensions" & vbCrLf & vbCrLf & _
			"#End Region'-- NOTES" & vbCrLf & vbCrLf & _
			"''' <summary>" & vbCrLf & _
			"''' It is 2nd level class/dll for the 3 stage Application development plan." & vbCrLf & _
			"''' Created by Application CodeProject (HisabSys)" & vbCrLf & _
			"''' </summary>" & vbCrLf & _
			("Public Class MainConfig" & vbCrLf & vbCrLf)) & s & HEADER5_CLASS

		' The clipboard text repeats the expression above. Any edit must be made to both, or the
		' shown and copied code will differ.
		oLIB.copyToClip(HEADER1_DT & vbCrLf & _
			"Imports HisabSys" & vbCrLf & _
			"Imports System.ComponentModel" & vbCrLf & _
			"Imports System.Windows.Forms" & vbCrLf & _
			"Imports System.Drawing" & vbCrLf & vbCrLf & _
			"#Region ""NOTES""" & vbCrLf & vbCrLf & _
			vbTab & "'Application: " & vbCrLf & _
			vbTab & "'Assembly name = <Specify> " & vbCrLf & _
			vbTab & "'Root name = <Specify> " & vbCrLf & _
			vbTab & "'Target framework = <Select> [e.g. .NET Framework 4.6 or more] " & vbCrLf & _
			vbTab & "'Application type = Class Library " & vbCrLf & _
			vbTab & "'Startup object = (None) " & vbCrLf & vbCrLf & _
			vbTab & "'References: " & vbCrLf & _
			vbTab & "' At least add the followings:- " & vbCrLf & _
			vbTab & "' HisabSys, System, System, System.Core, System.Data, System.Net.Http, System.Xml, System.Xml.Linq," & vbCrLf & _
			vbTab & "' System.Windows.Forms, System.Data.DataSetExtensions" & vbCrLf & vbCrLf & _
			"#End Region'-- NOTES" & vbCrLf & vbCrLf & _
			"''' <summary>" & vbCrLf & _
			"''' It is 2nd level class/dll for the 3 stage Application development plan." & vbCrLf & _
			"''' Created by Application CodeProject (HisabSys)" & vbCrLf & _
			"''' </summary>" & vbCrLf & _
			("Public Class MainConfig" & vbCrLf & vbCrLf) & s & HEADER5_CLASS)
		' The status message is set only after a complete pass, because every failed check has
		' already returned.
		WAIT_MSG = "Copied generated code."

	End Sub
	''' <summary>
	''' Produces the same MainConfig text as GenCode2nd, through the same checks and early returns.
	''' It writes no Phones region and no comment line before Submit. btnCode_Click calls
	''' GenCode2nd, not this method.
	''' </summary>
	Private Sub GenCode2nd_BAK2023May1()
		MkWallColor()

		Dim s As String : s = ""

		#Region "Code Mode Main Config ...."

		s = "Private Const s_go As String = ""Put your security code here""" & vbCrLf
		s &= "Public Shared Sub Config()" & vbCrLf
		s &= "Dim go As New Config.Init(s_go)" & vbCrLf : s &= vbCrLf
		s &= "With go" & vbCrLf

			Dim this As String : this = ""

			' Same required-field rule as in GenCode2nd: an empty first box triggers btnFolder and
			' generation stops.
			If ( IsEmpty(TxtBoxHint1.Text.Trim) ) Then btnFolder.PerformClick() : TxtBoxHint1.Focus() : Return
			If ( IsEmpty(TxtBoxHint2.Text.Trim) ) Then TxtBoxHint2.Text = "Untitled Application" : TxtBoxHint2.Focus() : TxtBoxHint2.SelectAll() : Return

			this = """" & TxtBoxHint1.Text.Trim & """,""" & TxtBoxHint2.Text.Trim & """"
			s &= SPC10 & ".SetProductName(" & this & ")" & vbCrLf


			this = ""
			If (TxtBoxDt1.IsEmpty) Then TxtBoxDt1.Focus() : Return
			If (IsEmpty(TxtBoxHint3.Text.Trim)) Then TxtBoxHint3.Text = Authentication.Master.cKeyValue.Clone : TxtBoxHint3.Focus() : Return
			If (TxtBoxHint3.Text.Trim.Length < 12) Then TxtBoxHint3.Focus() : ZENVAREX.Dialog.Splash(Me, "Must be 12 or more characters long.", New Size(200, 50), 1.0F, "") : Return
			this = "eAuthoringMode." & Cbo2.Text.Trim & ",""" & oLIB.Dates.DTOS(CDate(TxtBoxDt1.Value)).Trim & """,""" & TxtBoxHint3.Text.Trim & """"
			s &= SPC10 & ".SetAuthentication(" & this & ")" & vbCrLf


			Dim iVal As Int32 = Val(TxtBoxNum1.Text.ToString())
			If (CType(Cbo2.SelectedIndex, eAuthoringMode) <> 0) Then
					If (IsEmpty(TxtBoxHint4.Text.Trim)) Then
						TxtBoxHint4.Text = TxtBoxHint2.Text.Trim & "V1.NET.4.5.2"
						TxtBoxHint4.Focus() : TxtBoxHint4.SelectAll() : Return
					End If
					If (IsEmpty(TxtBoxHint5.Text.Trim)) Then
						TxtBoxHint5.Text = "PUT-APP-LOCK-PASSWORD-HERE"
						TxtBoxHint5.Focus() : TxtBoxHint5.SelectAll() : Return
					End If
					If (CType(Cbo2.SelectedIndex, eAuthoringMode) = eAuthoringMode.HisabKeyGen) Then
						If (TxtBoxNum1.IsEmpty) Then
							iVal = 56478 : TxtBoxNum1.Text = CStr(iVal)
							TxtBoxNum1.Focus() : TxtBoxNum1.SelectAll() : Return
						End If
					End If
			End If

			Dim thisName As String = """" & TxtBoxHint4.Text.Trim & """"
			Dim thisPwd As String = """" & TxtBoxHint5.Text.Trim & """"

			' The same minimum of 2 applies to the app-lock count written here.
			If (iVal < 2) Then iVal = 2
			s &= SPC10 & ".SetAppLockData(" & thisName & "," & thisPwd & "," & iVal.ToString & ")" & vbCrLf


			If (Cbo3.SelectedIndex <> 1) Then '-- if not default
				s &= SPC10 & ".SetSkin = eSkin." + Cbo3.Text.ToString().Trim() + vbCrLf
			End If

			If (SetThemeCustom.Checked) Then
				Dim sCode As String : sCode = ""
				Dim dlg As New frmThemeMaker
				dlg.IsConfigCode.Checked = True : dlg.IsConfigCode.Visible = False
				dlg.ShowDialog() : sCode = dlg.TxtBox1.Text : dlg = Nothing
				If (Not IsEmpty(sCode)) Then
					s &= SPC10 & sCode & vbCrLf
				Else
					s &= SPC10 & ".SetTheme = eTheme.Custom" & vbCrLf
				End If
			Else
				If (Cbo4.SelectedIndex <> 0) Then '-- if not default
					s &= SPC10 & ".SetTheme = eTheme." + Cbo4.Text.ToString().Trim() + vbCrLf
				End If
			End If

			If (SupportLogin.Checked <> SystemData.Options.SupportLogin) Then '-- if not default
				s &= SPC10 & "SystemData.Master.Options.SupportLogin(s_go) = " & SupportLogin.Checked.ToString & vbCrLf
			End If
			If (SupportCompanyOpen.Checked <> SystemData.Options.SupportCompanyOpen) Then '-- if not default
				s &= SPC10 & "SystemData.Master.Options.SupportCompanyOpen(s_go) = " & SupportCompanyOpen.Checked.ToString & vbCrLf
			End If


			this = "eDataBaseTyp." & Cbo5.Text.Trim
			s &= SPC10 & ".SetSysDatabaseType(" & this & ")" & vbCrLf


			Dim sSysFile As String : sSysFile = ""
			Dim sSysPath As String : sSysPath = ""
			Dim sSysFilePwd As String : sSysFilePwd = ""

			this = ""
			If (Not IsEmpty(TxtBoxHint6.Text.Trim)) Then
				sSysFile = TxtBoxHint6.Text.Trim

				If (Not sSysFile.ToLower.Contains(SystemData.Master.UserData.DbFileName.ToLower)) Then
				End If
				this = """" & TxtBoxHint6.Text.Trim & """"

				sSysFilePwd = PwdEye1.Text.Trim
				Dim sync As String : sync = ""
				If (IsEmpty(sSysFilePwd)) Then
					If (MessageBox.Show("System Database Pwd is empty!" & vbCrLf & "yet, proceed ?", "SetSysFile", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No) Then
						 PwdEye1.Text = SystemData.Master.UserData.Pwd.Clone : PwdEye1.Focus() : Return
					End If
				End If
				this &= ",""" & PwdEye1.Text.Trim & """"
				s &= SPC10 & ".SetSysFile(" & this & ")" & vbCrLf
			End If

			If (Not IsEmpty(LabelSp21.Text.Trim)) Then
				If (Not LabelSp21.Text.Trim.ToLower.Contains(SystemData.WallPaper.PicFileNmDefa.ToLower)) Then
					this = """" & LabelSp21.Text.Trim & """"
					s &= SPC10 & ".SetWallPaper(" & this & ")" & vbCrLf
				End If
			End If

			' The business database section follows the same MDB versus server split as
			' GenCode2nd.
			Dim eDbTyp As eDataBaseTyp = CType(Cbo6.SelectedIndex, eDataBaseTyp)
			Dim sTyp As String : sTyp = ""
			sTyp = "eDataBaseTyp." & Cbo6.Text.Trim
			sSysPath = "" : sSysFile = "" : sSysFilePwd = ""

			If (Not eDbTyp = eDataBaseTyp.MDB) Then
				If (Not IsEmpty(TxtBoxHint8.Text.Trim)) Then
					sSysPath = TxtBoxHint8.Text.Trim

					If (Not sSysPath.ToLower.Contains(BusinessData.Master.DataFile.ToLower)) Then
					End If

					sSysFile = """" & TxtBoxHint8.Text.Trim & """"

				Else
					If (MessageBox.Show("UserID is empty!" & vbCrLf & "yet, proceed ?", "BusinessData", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No) Then
						TxtBoxHint8.Text = BusinessData.Master.UserId.Clone : TxtBoxHint8.Focus() : Return
					End If

				End If
			End If

			sSysPath = ""
			If (Not IsEmpty(TxtBoxHint7.Text.Trim)) Then
				sSysPath = TxtBoxHint7.Text.Trim

				If (Not sSysPath.ToLower.Contains(BusinessData.Master.DataFile.ToLower)) Then
				End If
				sSysPath = """" & TxtBoxHint7.Text.Trim & """"

			End If
			sSysFilePwd = ""
			If (IsEmpty(PwdEye2.Text.Trim)) Then
				If (MessageBox.Show("Business Database Pwd is empty!" & vbCrLf & "yet, proceed ?", "BusinessData", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No) Then
					 PwdEye2.Text = BusinessData.Master.DataFilePwd.Clone : PwdEye2.Focus() : Return
				End If
			End If
			sSysFilePwd = """" & PwdEye2.Text.Trim & """"
			If (eDbTyp = eDataBaseTyp.MDB) Then
				s &= SPC10 & ".SetBusiness(" & sSysPath & "," & sSysFilePwd & ")" & vbCrLf
			Else
				s &= SPC10 & ".SetBusinessServer(" & sTyp & "," & sSysFile & "," & sSysPath & "," & sSysFilePwd & ")" & vbCrLf
			End If


			If (Not WallcolorsCustom.IsEmpty) Then
				s &= vbCrLf & SPC10 & "DIM lColors = .GetWallpaperColors(" & ToCode(WallcolorsCustom.FillColor) & "," & ToCode(WallcolorsCustom.FillColorA) & "," & ToCode(WallcolorsCustom.FillColorB) & "," & ToCode(WallcolorsCustom.FillColorC) & ",eFillType." & Cbo7.Text.Trim & ",Drawing2D.LinearGradientMode." & Cbo8.Text.Trim & ")" & vbCrLf
				s &= SPC10 & "SystemData.WallPaper.BackColors.SetCustom = lColors" & vbCrLf
			End If

			' Only a blank line separates Submit from the statements before it here.
			s &= vbCrLf
			s &= SPC10 & ".Submit(" & SupportLogin.Checked.ToString & ", " & SupportCompanyOpen.Checked.ToString & ", " & SupportFormClose.Checked.ToString & ")" & vbCrLf & vbCrLf

		s &= "End With '-- go" & vbCrLf
		s &= "End Sub '-- Config" & vbCrLf

		#End Region

		TxtBox5.Text = (HEADER1_DT & vbCrLf & _
			"Imports HisabSys" & vbCrLf & _
			"Imports System.ComponentModel" & vbCrLf & _
			"Imports System.Windows.Forms" & vbCrLf & _
			"Imports System.Drawing" & vbCrLf & vbCrLf & _
			"#Region ""NOTES""" & vbCrLf & vbCrLf & _
			vbTab & "'Application: " & vbCrLf & _
			vbTab & "'Assembly name = <Specify> " & vbCrLf & _
			vbTab & "'Root name = <Specify> " & vbCrLf & _
			vbTab & "'Target framework = <Select> [e.g. .NET Framework 4.6 or more] " & vbCrLf & _
			vbTab & "'Application type = Class Library " & vbCrLf & _
			vbTab & "'Startup object = (None) " & vbCrLf & vbCrLf & _
			vbTab & "'References: " & vbCrLf & _
			vbTab & "' At least add the followings:- " & vbCrLf & _
			vbTab & "' HisabSys, System, System, System.Core, System.Data, System.Net.Http, System.Xml, System.Xml.Linq," & vbCrLf & _
			vbTab & "' System.Windows.Forms, System.Data.DataSetExtensions" & vbCrLf & vbCrLf & _
			"#End Region'-- NOTES" & vbCrLf & vbCrLf & _
			"''' <summary>" & vbCrLf & _
			"''' It is 2nd level class/dll for the 3 stage Application development plan." & vbCrLf & _
			"''' Created by Application CodeProject (HisabSys)" & vbCrLf & _
			"''' </summary>" & vbCrLf & _
			("Public Class MainConfig" & vbCrLf & vbCrLf)) & s & HEADER5_CLASS

		oLIB.copyToClip(HEADER1_DT & vbCrLf & _
			"Imports HisabSys" & vbCrLf & _
			"Imports System.ComponentModel" & vbCrLf & _
			"Imports System.Windows.Forms" & vbCrLf & _
			"Imports System.Drawing" & vbCrLf & vbCrLf & _
			"#Region ""NOTES""" & vbCrLf & vbCrLf & _
			vbTab & "'Application: " & vbCrLf & _
			vbTab & "'Assembly name = <Specify> " & vbCrLf & _
			vbTab & "'Root name = <Specify> " & vbCrLf & _
			vbTab & "'Target framework = <Select> [e.g. .NET Framework 4.6 or more] " & vbCrLf & _
			vbTab & "'Application type = Class Library " & vbCrLf & _
			vbTab & "'Startup object = (None) " & vbCrLf & vbCrLf & _
			vbTab & "'References: " & vbCrLf & _
			vbTab & "' At least add the followings:- " & vbCrLf & _
			vbTab & "' HisabSys, System, System, System.Core, System.Data, System.Net.Http, System.Xml, System.Xml.Linq," & vbCrLf & _
			vbTab & "' System.Windows.Forms, System.Data.DataSetExtensions" & vbCrLf & vbCrLf & _
			"#End Region'-- NOTES" & vbCrLf & vbCrLf & _
			"''' <summary>" & vbCrLf & _
			"''' It is 2nd level class/dll for the 3 stage Application development plan." & vbCrLf & _
			"''' Created by Application CodeProject (HisabSys)" & vbCrLf & _
			"''' </summary>" & vbCrLf & _
			("Public Class MainConfig" & vbCrLf & vbCrLf) & s & HEADER5_CLASS)
		WAIT_MSG = "Copied generated code."

	End Sub
	''' <summary>
	''' Each click regenerates the whole text from the current form state. Nothing is cached between
	''' clicks.
	''' </summary>
	Private Sub btnCode_Click(sender As Object, e As EventArgs) Handles btnCode.Click
		GenCode2nd()
	End Sub


	''' <summary>
	''' The three app-lock inputs are enabled only for SolarMimic and HisabKeyGen. Other modes clear
	''' them and set the count to "0", which the generator raises to 2.
	''' </summary>
	Private Sub Cbo2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbo2.SelectedIndexChanged
		Dim eOption As eAuthoringMode = CType(Cbo2.SelectedIndex, eAuthoringMode)

		TxtBoxHint4.Enabled = False
		TxtBoxHint5.Enabled = False
		TxtBoxNum1.Enabled = False

		Select Case eOption
			Case eAuthoringMode.SolarMimic, eAuthoringMode.HisabKeyGen
				TxtBoxHint4.Enabled = True
				TxtBoxHint5.Enabled = True
				TxtBoxNum1.Enabled = True
			Case Else
				TxtBoxHint4.Text = "" : TxtBoxHint5.Text = "" : TxtBoxNum1.Text = "0"
		End Select
	End Sub
	''' <summary>
	''' The user ID label and box are shown only for non-MDB types, matching the generator, which
	''' reads TxtBoxHint8 only in that case.
	''' </summary>
	Private Sub Cbo6_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbo6.SelectedIndexChanged
		Dim eOption As eDataBaseTyp = CType(Cbo6.SelectedIndex, eDataBaseTyp)

		LabelSp19.Visible = False
		TxtBoxHint8.Visible = False

		Select Case eOption
			Case (eDataBaseTyp.MDB)
			Case Else
				LabelSp19.Visible = True
				TxtBoxHint8.Visible = True
		End Select

	End Sub

	''' <summary>
	''' Removing the wallpaper empties the label and the preview image, so the next generation
	''' leaves out SetWallPaper.
	''' </summary>
	Private Sub LabelSp21_Click(sender As Object, e As EventArgs) Handles LabelSp21.Click
		If (LabelSp21.Text.ToString.Length > 0) Then
			If (MsgBox("Want to remove this wallpaper ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Remove Wallpaper") = vbYes) Then
				LabelSp21.Text = "" : GuiWallPaper2.RemoveImage(False)
			End If
		End If
	End Sub
	''' <summary>
	''' A cancelled or empty choice leaves the label and preview unchanged. Otherwise the path is
	''' reduced by oLIB.Files.JustFName and used for both the label and the stretched preview.
	''' </summary>
	Private Sub GuiWallPaper2_Click(sender As Object, e As EventArgs) Handles GuiWallPaper2.Click
		Dim pic As String = SystemData.WallPaper.ImageFileOpenDialog(Me)

		If (Not String.IsNullOrEmpty(pic)) Then
			If (pic.ToString.Length > 0) Then
				pic = oLIB.Files.JustFName(pic.ToString.Trim)
			End If

			LabelSp21.Text = pic
			GuiWallPaper2.SetImage(pic, eWallpaperPosition.Stretch)
		End If
	End Sub

	''' <summary>
	''' Copies the four custom colours to their swatch labels. It then builds a tWallColor from ARGB
	''' integers and the two combo indexes cast to eFillType and LinearGradientMode, and previews it
	''' in PictureBox4. For example, Cbo8 index 2 gives LinearGradientMode.ForwardDiagonal.
	''' </summary>
	Private Sub updateWPColors()
		lblFillColor.FillColor.FillColor = WallcolorsCustom.FillColor
		lblFillColorA.FillColor.FillColor = WallcolorsCustom.FillColorA
		lblFillColorB.FillColor.FillColor = WallcolorsCustom.FillColorB
		lblFillColorC.FillColor.FillColor = WallcolorsCustom.FillColorC

		Dim eFType As eFillType = CType(Cbo7.SelectedIndex, eFillType)
		Dim eHint As Drawing2D.LinearGradientMode = CType(Cbo8.SelectedIndex, Drawing2D.LinearGradientMode)

		' The preview uses combo indexes, while the generated code uses combo text. So the Cbo7
		' and Cbo8 item order must match their enums, or the preview and the output will disagree.
		Dim tColor As tWallColor = New tWallColor(eFType, eHint, WallcolorsCustom.FillColor.ToArgb(), WallcolorsCustom.FillColorA.ToArgb(), WallcolorsCustom.FillColorB.ToArgb(), WallcolorsCustom.FillColorC.ToArgb())
		SystemData.WallColors.PreviewDynamic(PictureBox4, tColor)
	End Sub
	''' <summary>
	''' Each colour label opens the same dialog on WallcolorsCustom_v, naming which of the four
	''' slots to edit. The preview is then refreshed.
	''' </summary>
	Private Sub lblFillColor_Click(sender As Object, e As EventArgs) Handles lblFillColor.Click
		SystemData.WallColors.ColorSelectionDialog(WallcolorsCustom_v, eWallColorSet.FillColor, Me, True)
		updateWPColors()
	End Sub
	Private Sub lblFillColorA_Click(sender As Object, e As EventArgs) Handles lblFillColorA.Click
		SystemData.WallColors.ColorSelectionDialog(WallcolorsCustom_v, eWallColorSet.FillColorA, Me, True)
		updateWPColors()
	End Sub
	Private Sub lblFillColorB_Click(sender As Object, e As EventArgs) Handles lblFillColorB.Click
		SystemData.WallColors.ColorSelectionDialog(WallcolorsCustom_v, eWallColorSet.FillColorB, Me, True)
		updateWPColors()
	End Sub
	Private Sub lblFillColorC_Click(sender As Object, e As EventArgs) Handles lblFillColorC.Click
		SystemData.WallColors.ColorSelectionDialog(WallcolorsCustom_v, eWallColorSet.FillColorC, Me, True)
		updateWPColors()
	End Sub

	''' <summary>
	''' Changing the fill type or the gradient direction only redraws the preview. The output reads
	''' these combos again when code is generated.
	''' </summary>
	Private Sub Cbo7_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbo7.SelectedIndexChanged
		updateWPColors()
	End Sub
	Private Sub Cbo8_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbo8.SelectedIndexChanged
		updateWPColors()
	End Sub
End Class
End Namespace
