Imports Cylaza.Sysatro.CAS.Core
Imports Cylaza.Sysatro.CAS.Domain
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Services
Imports System.Web.Script.Serialization
Imports System.Web

Partial Public Class Billing_LabBillRefund
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Each control field is filled by the page framework from the markup control with the same ID,
    ''' so a rename or type change here must match the markup. The ScriptManager must sit inside
    ''' form1 and be the only one on the page, or UpdatePanel1 and updateProgress1 cannot do partial
    ''' postbacks.
    ''' </summary>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    ''' <summary>
    ''' An UpdateProgress shows its content only while an asynchronous postback is in progress. On
    ''' the first load and on full postbacks it stays hidden.
    ''' </summary>
    Protected WithEvents updateProgress1 As Global.System.Web.UI.UpdateProgress
    ''' <summary>
    ''' Hidden inputs carry their Value as a string that goes to the browser and comes back on each
    ''' postback. Anything numeric or boolean read from them has to be parsed, and an empty string
    ''' is possible when the client script never set it.
    ''' </summary>
    Protected WithEvents hdnTaxonNet As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnTaxMode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnCalculateAll As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnReturnAsSameBillType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnDigitalPrint As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnMobile As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnEmail As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidRefundMode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnTaxTotal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnTaxTotalCash As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnTaxTotalCredit As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnCessTotal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnCessTotalCash As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnCessTotalCredit As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnIpNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnConsolidateGenerated As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnTotalCollectedAmount As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnCurrentcollectedAmount As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnRightRateEdit As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidEnableBilledonly As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidApplogReason As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidtransblockflag As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidUscode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' The browser test picks option R here and then waits for lblBillNo to show a number starting
    ''' with LRR. A change of refund type is therefore expected to renumber the refund before any
    ''' bill is searched.
    ''' </summary>
    Protected WithEvents ddlrefundtype As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlbilltype As Global.System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' The browser test types the bill's date here and its number in txtBill before clicking
    ''' btnSearch. Both values come back as plain strings that must be parsed.
    ''' </summary>
    Protected WithEvents txtBillDate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtBill As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' HtmlInputButton controls render a postback script and raise ServerClick only when a
    ''' ServerClick handler is attached; otherwise a click stays in the browser. The Button controls
    ''' btnSearch, btSave and CloseButton render submit inputs instead.
    ''' </summary>
    Protected WithEvents btSearch As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btValid As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btSaveRefund As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents hdnfinyear As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnbmcslno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnrfcslno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnfrom As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdncancel As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnopddate As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnoptype As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnopno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnedit As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfpkcode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfBillType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfptno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfdmcslno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfcucode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdfrate As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdpccType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hideditrights As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents divimgSearch As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Shows the refund number that will be used next: the numbering prefix, then the last used
    ''' number plus one, padded to six digits. A last number of 41 is shown as 000042 after the
    ''' prefix.
    ''' </summary>
    Protected WithEvents lblBillNo As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblBillDate As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtPatientno As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents hdptno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtSalutat As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents hidSalutation As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtpatientnam As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtDoctorname As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents hdndocode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtRemark As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtcustomername As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents hdncucode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtpattype As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents hdnptcode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtoutlet As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Labels and their hidden partners come in pairs here. Text that client script writes into an
    ''' HtmlGenericControl is not posted back, so on a postback the server sees such an amount only
    ''' through the hidden input beside it, and the two must be kept in step. In the bill type C
    ''' test, refunding one unit at 100 with a discount of 10 shows 90.00 in lblNetAmount,
    ''' lblPatientRefundable and lblFinalAmount.
    ''' </summary>
    Protected WithEvents lblNetAmount As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hidNetAmount As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents lblPatientRefundable As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hidPatientRefundable As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents lblTotalTaxAmount As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hidTotalTaxAmount As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' In the bill type C test this shows 0.00, so the final amount equals what the patient gets
    ''' back.
    ''' </summary>
    Protected WithEvents lblCredit As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hidCredit As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' The final amount is net plus tax plus cess: in the insured test 657.25 + 32.86 + 6.57 =
    ''' 696.68.
    ''' </summary>
    Protected WithEvents lblFinalAmount As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hidFinalAmount As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents lblAvailableDiscount As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' A Label keeps its Text in view state, so a message set here stays on later postbacks until
    ''' code changes it.
    ''' </summary>
    Protected WithEvents lblcancel As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Setting Visible to False on a server HtmlGenericControl leaves it out of the HTML entirely,
    ''' so client script cannot find or show it. Hiding it through a style keeps it in the page.
    ''' </summary>
    Protected WithEvents PatientDataDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' The insured test expects a gross of 700.00: three units of the first item at 200 plus one
    ''' unit of the out-of-scheme item at 100, with the blocked item left out. Net is gross minus
    ''' discount, so 700.00 − 42.75 = 657.25.
    ''' </summary>
    Protected WithEvents lblGross As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hnfGross As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' For the insured item the discount applies after deduction and co-pay are taken off: 10% of
    ''' (600 − 172.50) = 42.75, not 10% of 600 = 60.00.
    ''' </summary>
    Protected WithEvents lblDiscount As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hdfDiscount As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents lblNet As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hnfNet As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' In the insured test, tax and cess are taken on the net: 5% of 657.25 = 32.86 and 1% of
    ''' 657.25 = 6.57.
    ''' </summary>
    Protected WithEvents lblTax As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblCess As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' In the insured test this shows 100.00, the gross of the item outside the scheme.
    ''' </summary>
    Protected WithEvents lblNonInsured As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hnfNonInsured As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Co-pay is taken on what is left after deduction, using the category's percentage rather than
    ''' the item's: 25% of (600 − 30) = 142.50.
    ''' </summary>
    Protected WithEvents lblCoPayment As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hnfCoPayment As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Deduction is a percentage of the insured item's gross: 5% of 600 = 30.00.
    ''' </summary>
    Protected WithEvents lblDuduct As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hnfDuduct As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' This is the patient's share, 182.84 in the insured test. It is made of deduction plus co-pay
    ''' (172.50), plus the patient's part of tax (8.62) and of cess (1.72) as saved with the refund.
    ''' </summary>
    Protected WithEvents lblRefundable As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hnfRefundable As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Credit is the final amount less the patient's share: 696.68 − 182.84 = 513.84.
    ''' </summary>
    Protected WithEvents lblCreditAmount As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hnfCreditAmount As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Rows rebound into this grid during a partial postback only reach the browser if the grid
    ''' sits inside UpdatePanel1's content.
    ''' </summary>
    Protected WithEvents gvBillRefund As Global.System.Web.UI.WebControls.GridView
    ''' <summary>
    ''' Like PatientDataDiv, this container is left out of the HTML entirely when its Visible is
    ''' False.
    ''' </summary>
    Protected WithEvents BillingGridDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hfifsepbill As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hffinalptpayable As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfbmncredit As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfbmncash As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfbmncheque As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfbmncard As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfbmnchequeno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfbmdcexpiry As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfbmccardno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfbmccardname As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfbmncollectedcash As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfbalancecashreturn As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfccauthcode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfbmccardappcode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfaccountno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfbank As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfBanktrantype As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfBpcode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfBkccode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfSwCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfcardexpiry As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdfNet As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfIsSuccess As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfSchemeCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfinsslno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfrccode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfopcslno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfDecimalCount As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfcopabased As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfOpCreditColl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfisSettled As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfvscslno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfcreditlimtapply As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfipop As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfCreditlimit As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnStatus As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfOutletCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnAmountRemainigInBill As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnFocus As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnLoadedFromSearch As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnUserShift As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfRoundFigure As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfCrRoundFigure As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' A Button renders a submit input, so a click posts the form and raises Click on the server.
    ''' The browser test clicks it and then waits for the grid's refund quantity inputs to appear.
    ''' </summary>
    Protected WithEvents btnSearch As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btCancel As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnPrint As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' In the browser test, a click here opens the payment mode dialog. The refund is stored only
    ''' after that dialog's own Save, which ends with the message "Info: Data saved successfully".
    ''' </summary>
    Protected WithEvents btSave As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnNewTrans As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents CloseButton As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnCancel As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnadvsav As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents txtreason As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DdlAuthority As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents btnView As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents txtrfddate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtrefund As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtpatient As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents btnshow As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Only controls inside this panel are re-rendered on an asynchronous postback; values set on
    ''' controls outside it in such a request do not reach the browser.
    ''' </summary>
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    ''' <summary>
    ''' ASP.NET allows only one visible server-side form per page, so every input control declared
    ''' above must render inside form1 for its value to be posted.
    ''' </summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' A new page instance is built for every request, so this BillingBLL and the fields below
    ''' never carry state from one request to the next.
    ''' </summary>
    Dim BillingBLL As New Cylaza.Mediware.CAS.Domain.BillingBLL
    Private _genFun As New GenFunction
    ''' <summary>
    ''' These strings start as empty strings rather than Nothing, so they can be compared or
    ''' concatenated before anything assigns them.
    ''' </summary>
    Private countercode As String = ""
    ''' <summary>
    ''' New DateTime gives DateTime.MinValue. Until a real bill date is assigned, any date
    ''' arithmetic or display uses that minimum value.
    ''' </summary>
    Private billdate As New DateTime
    Private cash_type As String = ""
    Private credit_type As String = ""
    Private comple_type As String = ""
    Private ipcredit_type As String = ""
    Private opcredit_type As String = ""
    ''' <summary>
    ''' Unlike the strings around it, oucode has no initializer and stays Nothing until assigned.
    ''' Code that reads it first must allow for Nothing.
    ''' </summary>
    Private oucode As String
    Private opcslno As String = ""
    ''' <summary>
    ''' These three are Shared, so one copy exists for the whole application domain. Every request
    ''' and every user reads and writes the same values. They reset only when the application
    ''' restarts, and they start as False or Nothing.
    ''' </summary>
    Public Shared _IsBasedOnRequest As Boolean
    Public Shared _RequestSlnos As String
    Public Shared CheckedForRequest As Boolean

    ''' <summary>
    ''' The field initializers above run as part of this constructor, after the base Page
    ''' constructor.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
