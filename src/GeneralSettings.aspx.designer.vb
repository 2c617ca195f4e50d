Option Strict On
Option Explicit On


Partial Public Class PP_GeneralSettings

    '''<summary>
    '''Scriptmanager1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Scriptmanager1 As Global.System.Web.UI.ScriptManager

    '''<summary>
    '''cmbHospital control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbHospital As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''chkDefualtHospital control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkDefualtHospital As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''DivMainMsg control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivMainMsg As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''txtAppGraceDays control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtAppGraceDays As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''cmbAllownewuser control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbAllownewuser As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''txtAdvbookdays control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtAdvbookdays As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''cmbLabResultView control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbLabResultView As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cmbTabLabResult control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbTabLabResult As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cmbEnableRadResult control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbEnableRadResult As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cmbDonorReg control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbDonorReg As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cmbTreatment control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbTreatment As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cmbOPPackage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbOPPackage As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cmbPatientFileAttachments control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbPatientFileAttachments As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cmbDrView control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbDrView As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cmbMobileValidation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbMobileValidation As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''txtnoofValidDigits control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtnoofValidDigits As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtDefCountryCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtDefCountryCode As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''cmbEnablePayment control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbEnablePayment As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cmbDistDb control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbDistDb As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cmbDefltPrtluser control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbDefltPrtluser As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cmbDefPrtlOut control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbDefPrtlOut As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cmbDefLabOut control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbDefLabOut As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cmbDefPrtlDoc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbDefPrtlDoc As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''cmbOpCounter control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbOpCounter As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''txtLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtLocation As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''cmbOTPGeneration control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbOTPGeneration As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ddlinsurance control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlinsurance As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''txtPhysicalFile control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtPhysicalFile As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''hidFileNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidFileNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidSelids control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidSelids As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''btnAddFolderPermission control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddFolderPermission As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''btnpermit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnpermit As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''lstPhysicalFolders control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lstPhysicalFolders As Global.System.Web.UI.WebControls.ListBox

    '''<summary>
    '''btnRemoveFolderPermission control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnRemoveFolderPermission As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''btnremove control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnremove As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''DivPhysicalFolderMapping control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivPhysicalFolderMapping As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''chkAdv control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkAdv As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''cmbAdvProcedure control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbAdvProcedure As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''txtAdvAmount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtAdvAmount As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''chkCons control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkCons As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''cmbConsProcedure control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbConsProcedure As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''txtConsAmount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtConsAmount As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''chkNewReg control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkNewReg As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''cmbNewRegProcedure control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbNewRegProcedure As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''txtNewRegAmount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtNewRegAmount As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtTotal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtTotal As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''chkEnablePG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkEnablePG As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''chkDepAGUser control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkDepAGUser As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''RptPGList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RptPGList As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''divPGDetails control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divPGDetails As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''DivPaymentDetailsDiv control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivPaymentDetailsDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divMessage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divMessage As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''hidMode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidMode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''btnUpdate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnUpdate As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''btnSavePayment control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnSavePayment As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''SvingMasg control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SvingMasg As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''txtGatewayName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtGatewayName As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''hidPgcode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidPgcode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''txtMerchantID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMerchantID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtSaltKey control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSaltKey As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtServiceProvider control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtServiceProvider As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtBaseUrl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtBaseUrl As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtSuccessUrl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSuccessUrl As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtFailureUrl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtFailureUrl As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''chkActive control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkActive As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''divPGSuccess control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divPGSuccess As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''updPatientList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents updPatientList As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''formGenSettings control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents formGenSettings As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
