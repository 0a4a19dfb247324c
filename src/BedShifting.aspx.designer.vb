Option Strict On
Option Explicit On

Partial Public Class NS_BedShifting

    '''<summary>
    '''radsharerent control.
    '''</summary>
    Protected WithEvents radsharerent As Global.System.Web.UI.HtmlControls.HtmlInputRadioButton

    '''<summary>
    '''radzerorent control.
    '''</summary>
    Protected WithEvents radzerorent As Global.System.Web.UI.HtmlControls.HtmlInputRadioButton

    '''<summary>
    '''ScriptManager1 control.
    '''</summary>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager

    '''<summary>
    '''divLoadMessage control.
    '''</summary>
    Protected WithEvents divLoadMessage As Global.System.Web.UI.UpdateProgress

    '''<summary>
    '''hidPatientIP control.
    '''</summary>
    Protected WithEvents hidPatientIP As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidSR control.
    '''</summary>
    Protected WithEvents hidSR As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidCurBed control.
    '''</summary>
    Protected WithEvents hidCurBed As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidCurRmType control.
    '''</summary>
    Protected WithEvents hidCurRmType As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidsharetobedstatus control.
    '''</summary>
    Protected WithEvents hidsharetobedstatus As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidShareZero control.
    '''</summary>
    Protected WithEvents hidShareZero As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidsharefrombedstatus control.
    '''</summary>
    Protected WithEvents hidsharefrombedstatus As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidIPCFULLRENTFIRSTOCCUPPT control.
    '''</summary>
    Protected WithEvents hidIPCFULLRENTFIRSTOCCUPPT As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Hid_Room_Category control.
    '''</summary>
    Protected WithEvents Hid_Room_Category As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hfPatientID control.
    '''</summary>
    Protected WithEvents hfPatientID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidICUBed control.
    '''</summary>
    Protected WithEvents hidICUBed As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidSharedRoomType control.
    '''</summary>
    Protected WithEvents hidSharedRoomType As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnSelectedType control.
    '''</summary>
    Protected WithEvents hdnSelectedType As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidHeight control.
    '''</summary>
    Protected WithEvents hidHeight As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Div_Patient_ID control.
    '''</summary>
    Protected WithEvents Div_Patient_ID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Div_Patient_Name control.
    '''</summary>
    Protected WithEvents Div_Patient_Name As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Div_Doctor_Name control.
    '''</summary>
    Protected WithEvents Div_Doctor_Name As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Div_IP_Number control.
    '''</summary>
    Protected WithEvents Div_IP_Number As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Div_Admission_Date control.
    '''</summary>
    Protected WithEvents Div_Admission_Date As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Div_Package control.
    '''</summary>
    Protected WithEvents Div_Package As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''hdnPkCode control.
    '''</summary>
    Protected WithEvents hdnPkCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnBedPkCode control.
    '''</summary>
    Protected WithEvents hdnBedPkCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''PackMsgDiv control.
    '''</summary>
    Protected WithEvents PackMsgDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''rptBedList control.
    '''</summary>
    Protected WithEvents rptBedList As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''hdnNscodelist control.
    '''</summary>
    Protected WithEvents hdnNscodelist As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''TxtNsSerch control.
    '''</summary>
    Protected WithEvents TxtNsSerch As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtsearch control.
    '''</summary>
    Protected WithEvents txtsearch As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''AllSpan control.
    '''</summary>
    Protected WithEvents AllSpan As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''ChkAll control.
    '''</summary>
    Protected WithEvents ChkAll As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''PackBedMsg control.
    '''</summary>
    Protected WithEvents PackBedMsg As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Div_BedShift_Room_Type control.
    '''</summary>
    Protected WithEvents Div_BedShift_Room_Type As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''Hid_Room_Type control.
    '''</summary>
    Protected WithEvents Hid_Room_Type As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Hid_Room_TypeDesc control.
    '''</summary>
    Protected WithEvents Hid_Room_TypeDesc As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnChangableRoomCat control.
    '''</summary>
    Protected WithEvents hdnChangableRoomCat As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Div_BedShift_Nursing_Station control.
    '''</summary>
    Protected WithEvents Div_BedShift_Nursing_Station As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Hid_Nursing_Station control.
    '''</summary>
    Protected WithEvents Hid_Nursing_Station As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Div_BedShift_Bed_Number control.
    '''</summary>
    Protected WithEvents Div_BedShift_Bed_Number As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Hid_Bed_Number control.
    '''</summary>
    Protected WithEvents Hid_Bed_Number As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Hid_Bed_Code control.
    '''</summary>
    Protected WithEvents Hid_Bed_Code As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''txtOccuppiedDate control.
    '''</summary>
    Protected WithEvents txtOccuppiedDate As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''rptPtRoomSearch control.
    '''</summary>
    Protected WithEvents rptPtRoomSearch As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''divPatientRoomRent control.
    '''</summary>
    Protected WithEvents divPatientRoomRent As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''ViewButton control.
    '''</summary>
    Protected WithEvents ViewButton As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btSave control.
    '''</summary>
    Protected WithEvents btSave As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''UpdatePanel1 control.
    '''</summary>
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''BedShifting control.
    '''</summary>
    Protected WithEvents BedShifting As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
