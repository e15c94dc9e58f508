Option Strict On
Option Explicit On


Partial Public Class EMR_Infertilitysurgical
    Implements System.Web.SessionState.IRequiresSessionState

    '''<summary>
    '''ScriptManager1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager

    '''<summary>
    '''divLoadMessage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divLoadMessage As Global.System.Web.UI.UpdateProgress

    '''<summary>
    '''hdnchanged control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnchanged As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnnew control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnnew As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnopnkey control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnopnkey As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''txthusname control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txthusname As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txthusoccupation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txthusoccupation As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txthusqalification control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txthusqalification As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txthusage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txthusage As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''divhus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divhus As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''txtwifename control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtwifename As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtwifeoccupation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtwifeoccupation As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtwifequalification control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtwifequalification As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtwifeage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtwifeage As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''divwife control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divwife As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''txtdate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtdate As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''selutrus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents selutrus As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''txtutrusabnormal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtutrusabnormal As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''selrightovery control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents selrightovery As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''txtrightoveryabnormal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtrightoveryabnormal As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''selrightoverypco control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents selrightoverypco As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''selleftovery control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents selleftovery As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''txtleftoveryabnormal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtleftoveryabnormal As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''selleftoverypco control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents selleftoverypco As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''txtcystectomy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtcystectomy As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''sellod control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents sellod As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''selrighttube control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents selrighttube As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''sellefttube control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents sellefttube As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''seladhesion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents seladhesion As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''selendometriosis control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents selendometriosis As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''txtotherlapro control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtotherlapro As Global.System.Web.UI.HtmlControls.HtmlTextArea

    '''<summary>
    '''selcavity control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents selcavity As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''txtcavityabnormal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtcavityabnormal As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''selgalactorrhea control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents selgalactorrhea As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''selhirsutisam control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents selhirsutisam As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''txtbaseline control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtbaseline As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''selbaseutrus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents selbaseutrus As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''txtbaseutrusnormal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtbaseutrusnormal As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''selbaserightovery control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents selbaserightovery As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''txtbaserightoveryabnormal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtbaserightoveryabnormal As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''selbaserightoverypco control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents selbaserightoverypco As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''selbaseleftovery control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents selbaseleftovery As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''txtbaseleftoveryabnormal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtbaseleftoveryabnormal As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''selbaseleftoverypco control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents selbaseleftoverypco As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''txtbaseothers control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtbaseothers As Global.System.Web.UI.HtmlControls.HtmlTextArea

    '''<summary>
    '''UpdatePanel1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''btnPrint control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnPrint As Global.System.Web.UI.HtmlControls.HtmlButton

    '''<summary>
    '''btSave control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btSave As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''infertilitysurgical control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents infertilitysurgical As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Profile property.
    '''</summary>
    '''<remarks>
    '''Auto-generated property.
    '''</remarks>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    '''<remarks>
    '''Auto-generated property.
    '''</remarks>
    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property
End Class
