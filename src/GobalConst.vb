' Collects the application-wide settings for the Library namespace in one place. These cover a
' settings file name, text separators, language and code suffixes, SQL return names, layout
' numbers, feature switches and default colors. Nested classes hold string code sets for statuses,
' button groups, menu functions, message keys, list types, menus and toolbar items. Because
' everything sits in a Public Module, the members and nested classes can be used without the
' module name wherever the namespace is in scope. The Const members are compiled into each caller
' as literal values. The Color members are shared fields that are set up before the module's
' fields are first read. Several nested classes are parallel sets that line up only by member
' name: bbrMainGroupKey with bbrMainGroupText, and bbrMainItemKey with bbrMainItemText and
' bbrMainItemLargeImageIndex.
Namespace Library
''' <summary>
''' A VB module cannot be instantiated or inherited, so nothing here holds per-instance state. The
''' only changeable state is the Color fields further down, and a change to any of them is seen by
''' every reader in the process.
''' </summary>
Public Module GobalConst
    'Program Constants
    Public Const kgsINIFileName As String = "ERPSP.ini"
    Public Const kgsUnicode As String = "N"
    ''' <summary>
    ''' Stored as a plain Integer, so a caller can join it to a format letter. For example,
    ''' kgsNumericFormatString &amp; kgiDecimalDigits gives "n2".
    ''' </summary>
    Public Const kgiDecimalDigits As Integer = 2
    Public Const kgsNoCaption As String = "<EMPTY>"
    ''' <summary>
    ''' The three separators are different single characters. A string split on one of them
    ''' therefore keeps the other two inside each piece. A data value that itself contains ^, | or ~
    ''' would be cut at that character wherever these are used as split characters.
    ''' </summary>
    Public Const kgsTableSeparator As String = "^"
    Public Const kgsSectionSeparator As String = "|"
    Public Const kgsPropertySeparator As String = "~"

    ''' <summary>
    ''' Column visibility flags are Char constants, so tests against them compare one character.
    ''' Under Option Compare Binary, the VB default, comparisons are case-sensitive, and a lowercase
    ''' "y" matches none of "Y", "N" or "U".
    ''' </summary>
    Public Const kgsShowColumn As Char = "Y"
    Public Const kgsHideColumn As Char = "N"
    Public Const kgsDisableColumn As Char = "U"

    ''' <summary>
    ''' As a .NET standard numeric format, "n" adds group separators. With a precision suffix such
    ''' as 2, the value 1234.5 formats as "1,234.50" under an en-US culture. With no suffix, the
    ''' culture's own default decimal digits apply.
    ''' </summary>
    Public Const kgsNumericFormatString As Char = "n" 'd2 = 2 digits for numeric. Default = 2 numeric places
    ''' <summary>
    ''' Appended to a base name, this suffix gives a code name; for example "Item" &amp;
    ''' kgsCodeSuffix gives "ItemCode".
    ''' </summary>
    Public Const kgsCodeSuffix As String = "Code"
    ''' <summary>
    ''' The three language suffixes differ only in their digit. Appending them to a base such as
    ''' "Desc" gives "Desc_1", "Desc_2" and "Desc_3", so code that builds these names must use the
    ''' same base text for all three.
    ''' </summary>
    Public Const kgsLang1Suffix As String = "_1"     'Company Language
    Public Const kgsLang2Suffix As String = "_2"     'Client Language
    Public Const kgsLang3Suffix As String = "_3"     'Third Language

    'SQL Return Variables
    Public Const kgsSQLReturnValue As String = "SP_RETURN"
    ''' <summary>
    ''' The four SP_ names have no @ prefix and share the SP_ start. Code that matches them against
    ''' names coming back from SQL must add any prefix itself and use this exact spelling.
    ''' </summary>
    Public Const kgsSQLReturnERROR As String = "SP_ERROR"
    Public Const kgsSQLReturnResult As String = "SP_RESULT"
    Public Const kgsSQLReturnSub1 As String = "SP_SUB1"
    Public Const kgsSQLReturnSub2 As String = "SP_SUB2"

    'for CalculateFormWidth & GetNewLeftTopPosition() in FormatControls.vb
    Public Const kgsHeaderControlName As String = "lblHeader"
    ''' <summary>
    ''' The width and the two offsets are compile-time integers. As a worked example, taking both
    ''' offsets from an 800 by 600 area would leave 770 by 560.
    ''' </summary>
    Public Const kgiDockHostWidth As Integer = 500 'piDockHostWidth
    Public Const kgiMdiClientWidthOffSet As Integer = 30
    Public Const kgiMdiClientHeightOffSet As Integer = 40

    ''' <summary>
    ''' Because this is a Const, every project that reads it gets 1800 built in when it compiles.
    ''' Changing the timeout means editing it here and rebuilding those callers, not just this one.
    ''' </summary>
    Public Const kgiSQLCommandTimeout As Integer = 1800 '30 Mins

    ''' <summary>
    ''' Both switches are Const Boolean values, so any If that tests one is decided at compile time.
    ''' With kgbIsEnableMessageBar False, the body of such an If never runs. Turning a feature on
    ''' means editing the value here and rebuilding every project that reads it.
    ''' </summary>
    Public Const kgbIsEnableMessageBar As Boolean = False
    Public Const kgbIsEnableShortCutKey As Boolean = True

    'Colors
    Public kgoFieldColorNormal As System.Drawing.Color = System.Drawing.SystemColors.Window
    ''' <summary>
    ''' The colors are Public fields rather than Const, because a Color structure cannot be a VB
    ''' constant. Each is set once, and an assignment anywhere else changes it for every later
    ''' reader. Values taken from SystemColors are known system colors that follow the user's
    ''' display theme, while named colors such as PaleGoldenrod keep fixed ARGB values.
    ''' </summary>
    Public kgoFieldColorReadOnly As System.Drawing.Color = System.Drawing.SystemColors.Control
    ''' <summary>
    ''' The mandatory field color is PaleGoldenrod, the same color as kgoGridColorMandatory. They
    ''' are separate fields, so reassigning one leaves the other unchanged.
    ''' </summary>
    Public kgoFieldColorMandatory As System.Drawing.Color = System.Drawing.Color.PaleGoldenrod
    Public kgoCalendarBackColor As System.Drawing.Color = System.Drawing.Color.AliceBlue

    'Maintenance Mode Background Colors
    Public kgoInitModeHeaderBackColor As System.Drawing.Color = System.Drawing.SystemColors.ControlDark
    ''' <summary>
    ''' The Init, RecordShown and Lock modes share ControlDark on Window. The Add and Update modes
    ''' share CornflowerBlue on ControlDarkDark. Header colors alone therefore tell the Add/Update
    ''' pair from the other three modes, but not one mode from another within the same group.
    ''' </summary>
    Public kgoInitModeHeaderForeColor As System.Drawing.Color = System.Drawing.SystemColors.Window
    Public kgoRecordShownModeHeaderBackColor As System.Drawing.Color = System.Drawing.SystemColors.ControlDark
    Public kgoRecordShownModeHeaderForeColor As System.Drawing.Color = System.Drawing.SystemColors.Window
    Public kgoAddModeHeaderBackColor As System.Drawing.Color = System.Drawing.Color.CornflowerBlue
    Public kgoAddModeHeaderForeColor As System.Drawing.Color = System.Drawing.SystemColors.ControlDarkDark
    Public kgoUpdateModeHeaderBackColor As System.Drawing.Color = System.Drawing.Color.CornflowerBlue
    Public kgoUpdateModeHeaderForeColor As System.Drawing.Color = System.Drawing.SystemColors.ControlDarkDark
    Public kgoLockModeHeaderBackColor As System.Drawing.Color = System.Drawing.SystemColors.ControlDark
    Public kgoLockModeHeaderForeColor As System.Drawing.Color = System.Drawing.SystemColors.Window

    'Grid Color, SFG Routine
    Public kgoGridColorNormal As System.Drawing.Color = System.Drawing.Color.LightSteelBlue
    ''' <summary>
    ''' kgoGridColorNormal is LightSteelBlue, the same color as kgoParentRow further down, so a
    ''' parent row and an ordinary grid color look alike.
    ''' </summary>
    Public kgoGridColorMandatory As System.Drawing.Color = System.Drawing.Color.PaleGoldenrod

    'Grid Color, SO Module
    Public kgoFailIQCBackColor As System.Drawing.Color = System.Drawing.Color.Pink
    ''' <summary>
    ''' Each ...BackColor below that has a matching ...Gradient field uses either Pink or PaleGreen
    ''' as its base, and each of those Gradient fields is White.
    ''' </summary>
    Public kgoFailIQCBackColorGradient As System.Drawing.Color = System.Drawing.Color.White
    'Grid Color, GRN Module
    Public kgoReturnStockBackColor As System.Drawing.Color = System.Drawing.Color.PaleGreen
    Public kgoReturnStockBackColorGradient As System.Drawing.Color = System.Drawing.Color.White
    'Grid Color, PO Mdoule
    Public kgoPOOverdueBackColor As System.Drawing.Color = System.Drawing.Color.Pink
    Public kgoPOOverdueBackColorGradient As System.Drawing.Color = System.Drawing.Color.White
    ''' <summary>
    ''' Overdue POs and deleted PO details both use Pink with a White gradient, so the two states
    ''' cannot be told apart by color alone.
    ''' </summary>
    Public kgoPODetIsDelBackColor As System.Drawing.Color = System.Drawing.Color.Pink
    Public kgoPODetIsDelBackColorGradient As System.Drawing.Color = System.Drawing.Color.White
    'for new_OSO,set color-OSOMaster.
    Public kgoItemSuspendBackColor As System.Drawing.Color = System.Drawing.Color.Pink
    Public kgoItemSuspendBackColorGradient As System.Drawing.Color = System.Drawing.Color.White
    'for new_oso,set color-osomaster.
    Public kgoItemOSORollBackBackColor As System.Drawing.Color = System.Drawing.Color.PaleGreen
    Public kgoItemOSORollBackBackColorGradient As System.Drawing.Color = System.Drawing.Color.White
    'for new_handle,set color-JOSchedule.
    Public kgoPrintedPrdCertBackColor As System.Drawing.Color = System.Drawing.Color.PaleGreen
    Public kgoPrintedPrdCertBackColorGradient As System.Drawing.Color = System.Drawing.Color.White
    'for new_handle,set color-JOMaster.
    Public kgoJOISWithBindingBackColor As System.Drawing.Color = System.Drawing.Color.PaleGreen
    Public kgoJOISWithBindingBackColorGradient As System.Drawing.Color = System.Drawing.Color.White
    'for new_jcmanual,set color-JOJobTicket.
    Public kgoPriorPrintNumBackColor As System.Drawing.Color = System.Drawing.Color.PaleGreen
    Public kgoPriorPrintNumBackColorGradient As System.Drawing.Color = System.Drawing.Color.White
    'for new_jcmanual,set color-JOSchedule.
    Public kgoFinishRoutingBackColor As System.Drawing.Color = System.Drawing.Color.PaleGreen
    Public kgoFinishRoutingBackColorGradient As System.Drawing.Color = System.Drawing.Color.White
    'for new_jcmanual,set color-JOSchedule.
    Public kgoRoutingQtyFontColor As System.Drawing.Color = System.Drawing.Color.MediumVioletRed
    'for viewScheduling,set color-JOSchedule.
    Public kgoRegisted As System.Drawing.Color = System.Drawing.Color.Orange

    ''' <summary>
    ''' Parent rows use LightSteelBlue and child rows use the darker SteelBlue, so the two levels of
    ''' a parent-child grid differ only by shade of the same hue.
    ''' </summary>
    Public kgoParentRow As System.Drawing.Color = System.Drawing.Color.LightSteelBlue
    Public kgoChildrenRow As System.Drawing.Color = System.Drawing.Color.SteelBlue

    ''' <summary>
    ''' The routing schedule color repeats the Pink and White pair. kgoInvalidNotify is also Pink,
    ''' the same base as the failure, overdue and suspend colors, but it has no gradient partner.
    ''' </summary>
    Public kgoRountingScheduleBackColor As System.Drawing.Color = System.Drawing.Color.Pink
    Public kgoRountingScheduleBackColorGradient As System.Drawing.Color = System.Drawing.Color.White
    Public kgoInvalidNotify As System.Drawing.Color = System.Drawing.Color.Pink

    ''' <summary>
    ''' Save-mode values are short codes that do not always match the message keys for maintenance
    ''' modes. SaveMode.Update is "UPD" while MsgTextCode.MntModeUpdate is "UPDATE", yet
    ''' SaveMode.Add and MsgTextCode.MntModeAdd are both "ADD".
    ''' </summary>
    Public Class SaveMode    'For Maintenance Form Only
        Public Const Add As String = "ADD"
        Public Const Update As String = "UPD"
        Public Const Delete As String = "DEL"
        Public Const Clo As String = "CLO"
    End Class

    ''' <summary>
    ''' Both values are upper case. Under Option Compare Binary, a stored "Local" would match
    ''' neither of them.
    ''' </summary>
    Public Class DeliveryType
        Public Const OverSea As String = "OVERSEA"
        Public Const Local As String = "LOCAL"
    End Class

    ''' <summary>
    ''' Two-value code set; Copy holds "COPY", the same text as ButtonFunction.Copy, so the two
    ''' compare equal.
    ''' </summary>
    Public Class TypeOfShipDoc
        Public Const Org As String = "ORG"
        Public Const Copy As String = "COPY"
    End Class

    ''' <summary>
    ''' Many status values share their text with members of other classes here. For example,
    ''' StatusCode.Post, ButtonGroup.Post, ButtonFunction.Post and bbrMainGroupKey.POST all hold
    ''' "POST", so any one of them compares equal to the others.
    ''' </summary>
    Public Class StatusCode 'For Field Status
        Public Const RECEIVED As String = "RECEIVED"
        Public Const Open As String = "OPEN"
        Public Const Draft As String = "DRAFT"
        Public Const Post As String = "POST"
        Public Const Approve As String = "APPROVE"
        Public Const Close As String = "CLOSE"
        Public Const Void As String = "VOID"
        Public Const Delete As String = "DELETE" '20050615
        Public Const Amend As String = "AMEND"
        Public Const Consolidate As String = "CONSOL"
        ''' <summary>
        ''' ShipOut and ShipIn hold just "OUT" and "IN". These are the same strings as
        ''' ButtonFunction.ShipOut and ShipIn and as bbrMainGroupKey.OUT and KeyIN.
        ''' </summary>
        Public Const ShipOut As String = "OUT"
        Public Const ShipIn As String = "IN"
        Public Const ItemIssue As String = "ISSUE"
        Public Const ItemReturn As String = "RETURN"
        Public Const Reserve As String = "RESERVE"
        Public Const UnReserve As String = "UNRESERVE"
        Public Const Allo As String = "ALLO"
        Public Const Release As String = "RELEASE"
        Public Const All As String = "ALL"
        Public Const Complete As String = "COMPLETE"
        Public Const Unassign As String = "UNASSIGN"
        Public Const Assign As String = "ASSIGN"
        Public Const Evaluate As String = "EVALUATE"
        Public Const Schedule As String = "SCHEDULE"
        Public Const Finish As String = "FINISH"
        Public Const Print As String = "PRINT" 'for JOJobTicket
        Public Const Produce As String = "PRODUCE" 'for JOCompletedGOH
        Public Const UnFinish As String = "UNFINISH"
        Public Const UnHandle As String = "UNHANDLE"
        ''' <summary>
        ''' Here the value is "OSROLLBACK" in upper case, while ButtonGroup.OutsourceRollback is
        ''' "OSRollback". Under a binary, case-sensitive compare, this status and that button group
        ''' value do not match.
        ''' </summary>
        Public Const OutsourceRollback As String = "OSROLLBACK"
        Public Const Outsource As String = "OUTSOURCE"
        Public Const Handle As String = "HANDLE"
        Public Const AppAmend As String = "APPAMEND"
        Public Const Retrieve As String = "RETRIEVE"  '25 Oct 2005
        Public Const Complement As String = "COMPLEMENT"  '25 Oct 2005
        Public Const Calculate As String = "CALCULATE"  '25 Oct 2005
        Public Const Back As String = "BACK" '06 Mar 2006
        Public Const SDUNFINISH As String = "SDUNFINISH" '23 Nov 2006
        ''' <summary>
        ''' MERGER holds the same text as ButtonFunction.Merger. Settlement, at the end, equals
        ''' ButtonFunction.SettleMent.
        ''' </summary>
        Public Const MERGER As String = "MERGER"
        Public Const ApprovNext As String = "APPROVNEXT" '19 July 2007
        Public Const CutNoticy As String = "CUTNOTICY" ' 21 Jan 2008
        Public Const Settlement As String = "SETTLEMENT"
    End Class

    ''' <summary>
    ''' Button group keys reuse many status words. They add period keys (TODAY, YESTERDAY, 1WEEK to
    ''' 1MONTH) and material keys whose values "PAP", "ITM" and "CUST" equal those in MatType.
    ''' </summary>
    Public Class ButtonGroup
        Public Const Open As String = "OPEN"
        Public Const Draft As String = "DRAFT"
        Public Const Post As String = "POST"
        Public Const Approve As String = "APPROVE"
        Public Const Close As String = "CLOSE"
        Public Const Void As String = "VOID"
        Public Const Delete As String = "DELETE"
        Public Const Amend As String = "AMEND"
        Public Const Consolidate As String = "CONSOL"
        Public Const Reserve As String = "RESERVE"
        Public Const UnReserve As String = "UNRESERVE"
        ''' <summary>
        ''' Function is a VB keyword, so this name needs brackets to be used as a member name.
        ''' bbrMainGroupKey avoids the same clash by calling its member KeyFUNCTION; both hold
        ''' "FUNCTION".
        ''' </summary>
        Public Const [Function] As String = "FUNCTION"
        Public Const Allo As String = "ALLO"
        Public Const Release As String = "RELEASE"
        Public Const UnAllo As String = "UNALLO"
        Public Const Process As String = "PROCESS"
        Public Const Pending As String = "PENDING"
        Public Const READ As String = "READ"
        Public Const UNREAD As String = "UNREAD"
        Public Const All As String = "ALL"
        Public Const Today As String = "TODAY"
        Public Const Yesterday As String = "YESTERDAY"
        ''' <summary>
        ''' A VB identifier cannot start with a digit, so the names put the digit after the word.
        ''' Week1 holds "1WEEK" and Month1 holds "1MONTH", the same values as the Key-prefixed
        ''' members of bbrMainGroupKey.
        ''' </summary>
        Public Const Week1 As String = "1WEEK"
        Public Const Week2 As String = "2WEEK"
        Public Const Week3 As String = "3WEEK"
        Public Const Month1 As String = "1MONTH"
        Public Const Paper As String = "PAP"
        Public Const Material As String = "ITM"
        Public Const CustomerMaterial As String = "CUST"
        Public Const Assign As String = "ASSIGN"
        Public Const Finish As String = "FINISH"
        Public Const UnAssign As String = "UNASSIGN"
        Public Const Evaluate As String = "EVALUATE"
        Public Const Schedule As String = "SCHEDULE"
        Public Const ItemReturn As String = "RETURN"
        Public Const UnFinish As String = "UNFINISH"
        Public Const UnSchedule As String = "UNSCHEDULE"
        Public Const UnConsol As String = "UNCONSOL"
        Public Const UnPost As String = "UNPOST"
        Public Const UnHandle As String = "UNHANDLE"

        ''' <summary>
        ''' This is the only mixed-case value in ButtonGroup; every other value in the class is
        ''' upper case.
        ''' </summary>
        Public Const OutsourceRollback As String = "OSRollback" ' 20050608
        Public Const Outsource As String = "OUTSOURCE"
        Public Const Handle As String = "HANDLE"
        Public Const UnApprove As String = "UNAPPROVE"
        Public Const UnRegist As String = "UNREGIST"

    End Class

    ''' <summary>
    ''' Menu function values do not always echo the member name. Add holds "NEW" (equal to
    ''' bbrMainItemKey.KeyNEW), and PurchaseRequest holds "PR". Ten values are in mixed case:
    ''' Update, PrintRece, PrintBook, IVPrint, ToEncl, ReportDay, DAndB, NewPrint, RPTWeek and
    ''' ExigsPost. Under a binary compare, each of these matches only text with exactly that casing.
    ''' </summary>
    Public Class ButtonFunction    'For Menu Program
        'Maintain Form
        Public Const Add As String = "NEW"
        Public Const Edit As String = "EDIT"
        ''' <summary>
        ''' This Update value is written "Update". It does not equal MsgTextCode.MntModeUpdate
        ''' ("UPDATE") or SaveMode.Update ("UPD") under a case-sensitive compare.
        ''' </summary>
        Public Const Update As String = "Update"
        Public Const Enquiry As String = "ENQUIRY"
        ''' <summary>
        ''' The UDM edit codes cover numbers 1 through 8 and 10. Number 9 appears only in this price
        ''' code, UDM9PRICE.
        ''' </summary>
        Public Const UDM9price As String = "UDM9PRICE"
        Public Const Export As String = "EXPORT" '18 Oct 2005
        Public Const Delete As String = "DELETE" '20050611
        Public Const Post As String = "POST"
        Public Const Approve As String = "APPROVE"
        Public Const Void As String = "VOID"
        Public Const RollBack As String = "ROLLBACK" 'for PMSchedule, JOSchedule, JOJobTicket.
        Public Const Close As String = "CLOSE"
        Public Const CloseAdv As String = "CLOSEADV"
        Public Const Print As String = "PRINT"
        Public Const QueryCuster As String = "QCUSTER"
        Public Const PrintRece As String = "PrintRece"
        '------- 04 Oct 2005 -----
        Public Const Amend As String = "AMEND"
        Public Const UDM1Edit As String = "UDM1EDIT"
        Public Const UDM2Edit As String = "UDM2EDIT"
        Public Const UDM3Edit As String = "UDM3EDIT"
        Public Const UDM4Edit As String = "UDM4EDIT"   '--- 20051123 ----
        Public Const UDM5Edit As String = "UDM5EDIT"   '--- 20051123 ----
        Public Const UDM6Edit As String = "UDM6EDIT"   '--- 20051123 ----
        Public Const UDM7Edit As String = "UDM7EDIT"   '--- 20051123 ----
        Public Const UDM8Edit As String = "UDM8EDIT"
        Public Const UDM10Edit As String = "UDM10EDIT"
        Public Const EditNumOfRout As String = "EDITROUT"
        Public Const PrintBook As String = "PrintBook"
        Public Const PrintCustoms As String = "PRINTCUSTOMS"

        ''' <summary>
        ''' Consolidate and CONSOL (near the end of the class) both hold "CONSOL". In a Select Case
        ''' that lists both as separate cases, only the first one listed can ever be reached.
        ''' </summary>
        Public Const Consolidate As String = "CONSOL"
        Public Const Allo As String = "ALLO"
        Public Const Release As String = "RELEASE"
        Public Const ShipOut As String = "OUT"
        Public Const ShipIn As String = "IN"
        Public Const ItemIssue As String = "ISSUE"
        Public Const ItemReturn As String = "RETURN"
        ''' <summary>
        ''' "PR" is the shortest function value here and equals bbrMainItemKey.PR, so the menu and
        ''' toolbar codes for this function line up.
        ''' </summary>
        Public Const PurchaseRequest As String = "PR"
        Public Const Movement As String = "MOVEMENT"
        Public Const Reserve As String = "RESERVE"
        Public Const UnReserve As String = "UNRESERVE"
        Public Const Reallocate As String = "REALLOCATE"
        Public Const NewPM As String = "NEWPM"
        Public Const ReOpen As String = "REOPEN"
        Public Const Clone As String = "CLONE" ' 07 Mar 2006
        Public Const EditFR As String = "EDITFR" '20050603
        Public Const Suspend As String = "SUSPEND" '25 Oct 2005 For EL Control
        Public Const PrintTag As String = "PRINTTAG" '25 Oct 2005 For EL Control
        Public Const InOutHist As String = "INOUTHIST" '25 Oct 2005 For EL Control
        Public Const PrintCPIn As String = "PRINTCPIN" '29 Nov 2005
        Public Const PrintCPOUT As String = "PRINTCPOUT" '29 Nov 2005
        Public Const Read As String = "READ"
        Public Const PartialRelease As String = "PRELEASE"
        Public Const Complete As String = "COMPLETE"
        Public Const Assign As String = "ASSIGN"
        Public Const Enquiry1 As String = "ENQUIRY1"
        Public Const Enquiry2 As String = "ENQUIRY2"
        Public Const Enquiry3 As String = "ENQUIRY3"
        Public Const Enquiry4 As String = "ENQUIRY4"
        Public Const GenRoute As String = "GENROUTE"
        'for semi_in
        Public Const SEMI_IN As String = "SEMI_IN"
        Public Const SEMI_OUT As String = "SEMI_OUT"
        Public Const Evaluate As String = "EVALUATE"
        Public Const Schedule As String = "SCHEDULE"
        Public Const EditSerial As String = "EDITSERIAL"
        Public Const Unassign As String = "UNASSIGN"
        Public Const BatchAdd As String = "BATCHADD"
        Public Const AutoConsol As String = "AUTOCONSOL" '14 Dec 2006
        'for new_etc.
        Public Const Handled As String = "HANDLED" '16 Sep 2005
        Public Const Prior As String = "PRIOR" '17 Nov 2005
        'for new_oso.
        Public Const Outsource As String = "OUTSOURCE" '29 Sep 2005
        Public Const AllOSO As String = "ALLOSO" '14 Oct 2005
        Public Const Pending As String = "PENDING"
        'for new_item using in p-schedule.
        Public Const NewOrder As String = "NEWORDER"
        ''' <summary>
        ''' Preview holds "PREVIEW", the same as ReportMode.PreView. PREVIEW1 and PreviewPrintNum
        ''' ("PREVIEWPN") start with the same text, so a StartsWith("PREVIEW") test would match all
        ''' three.
        ''' </summary>
        Public Const Preview As String = "PREVIEW"  '22 Feb 2006
        Public Const Suppliment As String = "SUPPLIMENT"  '22 Feb 2006
        Public Const KPI As String = "KPI"  '22 Feb 2006
        Public Const Upload As String = "UPLOAD"  '22 Feb 2006
        Public Const Download As String = "DOWNLOAD"  '22 Feb 2006
        Public Const SendEmail As String = "SENDEMAIL" 'for new_exchangerate, 24-Feburay-2006
        Public Const SApprove As String = "SAPPROVE" 'for new_SoMaster, 10-March-2006
        Public Const Copy As String = "COPY" 'for new_SoMaster, 10-March-2006
        Public Const PreviewPrintNum As String = "PREVIEWPN" 'for new_SoMaster, 10-March-2006
        Public Const SFPrint As String = "SFPRINT"
        Public Const BSFPrint As String = "BSFPRINT" 'for new_SConfirmation, 05-May-2006
        ''' <summary>
        ''' CALCULATE, RETRIEVE and COMPLEMENT hold the same strings as the StatusCode members and
        ''' the MsgTextCode Confirm members with those words. A value from any one of these sets
        ''' compares equal to its counterpart in the others.
        ''' </summary>
        Public Const CALCULATE As String = "CALCULATE" '--- 21 Jun 06
        Public Const RETRIEVE As String = "RETRIEVE" '--- 21 Jun 06
        Public Const COMPLEMENT As String = "COMPLEMENT" '--- 21 Jun 06
        Public Const PREVIEW1 As String = "PREVIEW1" '--- 21 Jun 06
        Public Const Back As String = "BACK" '--- 22 Aug 06
        Public Const IVPrint As String = "IVPrint"
        Public Const CONSOL As String = "CONSOL"
        Public Const Merger As String = "MERGER" '-- 15 Sep 2006
        Public Const TOEXCEL As String = "TOEXCEL"
        Public Const ToEnclosure As String = "ToEncl" '16 July 2007
        Public Const InSurance As String = "INSURANCE" '16 July 2007
        Public Const ReportDay As String = "ReportDay" ' 9 Aug 2007
        Public Const Vehicle4Print As String = "VEHICLE4PRINT" ' 15 Oct 2007
        Public Const DAndB As String = "DAndB" ' 15 Oct 2007
        Public Const ECIC As String = "ECIC" ' 15 Oct 2007
        ''' <summary>
        ''' The value is "REPLACEBIL", the member name cut to ten characters. Code that compares it
        ''' with the full word "REPLACEBILL" will not match.
        ''' </summary>
        Public Const REPLACEBILL As String = "REPLACEBIL"
        Public Const QUOTATION As String = "QUOTATION"
        Public Const PRINTBASIC As String = "PRINTBASIC"
        Public Const PRODUCTION As String = "PRODUCTION"
        Public Const SALERRPT1 As String = "SALERRPT1"
        Public Const SALERRPT2 As String = "SALERRPT2"
        Public Const NEWPRINT As String = "NewPrint"
        Public Const Regist As String = "REGIST"
        Public Const BIGAMOUNT As String = "BIGAMOUNT" '16 Aug 2007
        Public Const SendCheck As String = "SENDCHECK" '23 Aug 2007, for new-ScIPM
        Public Const UnAllow As String = "UNALLOW" ' 05 Sep 2007, for new-ScIPM
        Public Const PrintWork As String = "PRINTWORK" '12 Sep 2007, for new-ScIPM
        Public Const RPTMonth As String = "RPTMONTH"
        Public Const RPTWeek As String = "RPTWeek"
        Public Const Amount As String = "AMOUNT"
        Public Const Submit As String = "SUBMIT"
        Public Const ExigsPost As String = "ExigsPost" 'for new_payable-16-december-2009
        ''' <summary>
        ''' SettleMent is a different member from StatusCode.Settlement but holds the same text,
        ''' "SETTLEMENT".
        ''' </summary>
        Public Const SettleMent As String = "SETTLEMENT"

        Public Const SENQUIRY As String = "SENQUIRY"

    End Class

    ''' <summary>
    ''' These are upper-case unit kinds plus All, which holds "ALL" like StatusCode.All and
    ''' RoutingType.All.
    ''' </summary>
    Public Class UOMType    'For Field UOMType
        Public Const Area As String = "AREA"
        Public Const Length As String = "LENGTH"
        Public Const Piece As String = "PIECE"
        Public Const Time As String = "TIME"
        Public Const VOLUME As String = "VOLUME"
        Public Const Weight As String = "WEIGHT"
        Public Const All As String = "ALL"
    End Class

    ''' <summary>
    ''' The three material type values equal ButtonGroup.Paper, Material and CustomerMaterial, and
    ''' also bbrMainGroupKey.PAP, ITM and CUST.
    ''' </summary>
    Public Class MatType    'For Field ItemMatType
        Public Const Paper As String = "PAP"
        Public Const Material As String = "ITM"
        Public Const CustItem As String = "CUST"
    End Class

    Public Class PurchaseType
        Public Const HK As String = "HK"
        Public Const PRC As String = "PRC"
    End Class

    ''' <summary>
    ''' Ton is "M/T" and Meter is "M". A StartsWith("M") test therefore matches both, so exact
    ''' comparison is needed to tell them apart.
    ''' </summary>
    Public Class PaperUOM    'For Field PaperUOM
        Public Const Ream As String = "REAM"
        Public Const Meter As String = "M"
        Public Const Sheet As String = "SHEET"
        Public Const Ton As String = "M/T"
    End Class

    ''' <summary>
    ''' RECORDUDMSHOWN (14 characters) and MNTEDITPRICE (12) are the only values here longer than
    ''' ten characters. CFSUPERSED, CHECKCREDI and NOTAPPBYAC look like their member names cut to
    ''' ten characters.
    ''' </summary>
    Public Class MsgTextCode    'For Field TextCode
        Public Const ContactAdmin As String = "CONTADMIN"
        Public Const ConfirmDelete As String = "CFIRMDEL"
        Public Const ConfirmPost As String = "CFIRMPOST"
        Public Const ConfirmUpdateAll As String = "CFIRMAUPD"
        Public Const ReleaseInfo As String = "RELEASE"
        Public Const ConfirmApprove As String = "CFIRMAPP"
        Public Const ConfirmVoid As String = "CFIRMVOID"
        ''' <summary>
        ''' ConfirmVoid1 and ConfirmVoidWithAlert hold "CFIRMVOID1" and "CFIRMVOID2". They differ
        ''' from ConfirmVoid's "CFIRMVOID" only by the trailing digit.
        ''' </summary>
        Public Const ConfirmVoid1 As String = "CFIRMVOID1"
        Public Const ConfirmVoidWithAlert As String = "CFIRMVOID2"
        Public Const ConfirmIssue As String = "CFIRMISSUE"
        Public Const ConfirmReturn As String = "CFIRMRTN"
        Public Const ConfirmOut As String = "CFIRMOUT"
        Public Const ConfirmIn As String = "CFIRMIN"
        Public Const ConfirmReserve As String = "CFIRMREV"
        Public Const ConfirmUnReserve As String = "CFIRMUNREV"
        Public Const ConfirmBatchAdd As String = "CBATCHADD"
        Public Const ConfirmAmend As String = "CFIRMAMEND"
        Public Const ConfirmClose As String = "CFIRMCLOSE"
        Public Const ConfirmStockTakeClose As String = "CFIRMSTC"
        Public Const ConfirmReOpen As String = "CFIRMROPEN"
        Public Const ConfirmGenRoute As String = "CFIRMGENRT"
        Public Const ConfirmConsolidate As String = "CFIRMCONSO"
        Public Const ConfirmSupersede As String = "CFSUPERSED"

        Public Const Mandatory As String = "MANDATORY"
        Public Const Invalid As String = "INVALID"
        Public Const InvalidQty As String = "INVALIDQTY"

        ''' <summary>
        ''' MntModeAdd holds "ADD", the same text as SaveMode.Add. RecordUDMShown and MntEditPrice
        ''' break from the MntMode naming of their neighbours but belong to the same block of mode
        ''' keys.
        ''' </summary>
        Public Const MntModeInit As String = "INIT"
        Public Const MntModeRecordShown As String = "RECORDSHOW"
        Public Const RecordUDMShown As String = "RECORDUDMSHOWN"
        Public Const MntModeAdd As String = "ADD"
        Public Const MntModeUDM1Add As String = "UDM1ADD"
        Public Const MntModeUpdate As String = "UPDATE"
        Public Const MntModeLock As String = "LOCK"
        Public Const MntModeEditPrice As String = "EDITPRICE"
        Public Const MntEditPrice As String = "MNTEDITPRICE"
        Public Const RecordNotSaveYet As String = "NOTSAVE"
        Public Const PRIsGenerated As String = "PRISGEN"
        Public Const RouteIsGenerated As String = "ROUTEISGEN"
        Public Const ConfirmClearAllo As String = "CLEARALLO"
        Public Const XGreaterThanY As String = "EX>Y"

        ''' <summary>
        ''' Some keys are five-digit strings such as "50004" rather than words. Because they are
        ''' Strings, they compare as text, not as numbers: "50004" does not equal "050004" or "
        ''' 50004".
        ''' </summary>
        Public Const InspectPassFail As String = "50004"
        Public Const InputValueNeedGreaterThanZero As String = "NEED>0"
        Public Const SelectEitherAlloOrPR As String = "50005"
        Public Const NotAllowAdvanceDelivery As String = "50006"
        Public Const NotAllowZero As String = "NOZERO"
        Public Const NotAllowNegative As String = "NONEG"
        Public Const NoWastage As String = "NOWASTAGE"
        Public Const ReturnQtyGTAvailQty As String = "50007"
        Public Const ExceedMin As String = "EXCEEDMIN"
        Public Const ExceedMax As String = "EXCEEDMAX"
        Public Const AlloGTAvail As String = "ALLO>AVAIL"
        Public Const PleaseSelectOne As String = "PLSSELONE"
        Public Const ConfirmReallocate As String = "CFIRMREALL"
        Public Const OldPasswordnotmatch As String = "PWERR1"
        Public Const NewPasswordnotmatch As String = "PWERR2"
        Public Const PasswordChangeOK As String = "PWINF1"
        Public Const OverShipTolerence As String = "OVERSHIP"
        Public Const ConfirmOverShip As String = "COSHIP"
        Public Const CannotEqual As String = "CANTEQUAL"
        Public Const AllRouting As String = "ALLROUTING"
        Public Const AmendMOQ As String = "AMENDMOQ"
        Public Const OutstandingPMExists As String = "OUTSTDPM" '10 Oct 05
        Public Const ConfirmCalCost As String = "CCALCOST" '13 Oct 05
        Public Const XLaterThanY As String = "XLATERY" '13 Oct 05
        Public Const DoneCalCost As String = "DONECOST" '13 Oct 05
        Public Const OZReqDateMustEarilerThanDeliDate As String = "50008"
        Public Const PapReqateMustEarilerThanDeliDate As String = "50009"
        Public Const NoDelPODet As String = "XDELPODET" '28 Oct 05
        Public Const NoVendorAddr As String = "NOVENDADDR" '5 Nov 05
        Public Const NoDeliveryAddr As String = "NODELIADDR" '5 Nov 05
        Public Const Attention As String = "ATTENTION" ' 8 Nov 05
        ''' <summary>
        ''' Error is a VB keyword, so it needs brackets here. These four values ("ATTENTION",
        ''' "ERROR", "INFORM", "QUESTION") are words, unlike the one-letter codes in
        ''' MsgTextCategory.
        ''' </summary>
        Public Const [Error] As String = "ERROR" ' 8 Nov 05
        Public Const Information As String = "INFORM" ' 8 Nov 05
        Public Const Question As String = "QUESTION" ' 8 Nov 05
        Public Const NewLotTotalQtyNoZero As String = "50011" '  7 Dec 05
        Public Const AbortPMItem As String = "ABORTITEM"
        Public Const ReplacePMItem As String = "REPLITEM"
        Public Const SelectConfirmAbort As String = "SELABORT"
        Public Const ExplainExchRate As String = "IEXPEXCH"
        Public Const PermissionDeny As String = "50014"
        Public Const Exceed As String = "ExceedNum" '05 Jan 06
        Public Const NoPrintNum As String = "NOPRINTNUM" '5 Jan 06
        ''' <summary>
        ''' Complement holds "COMSTATUS", while ConfirmComplement further down holds "COMPLEMENT".
        ''' Despite the similar names, the two keys are different strings.
        ''' </summary>
        Public Const Complement As String = "COMSTATUS" '14 Jun 06
        Public Const ErrorStatus As String = "ErrStatus" '14 Jun 06
        Public Const ExceedPalletNum As String = "ExceedPal"
        Public Const RemiandInfo As String = "Remiand"
        Public Const CreatedNewItemMovement As String = "50015" '30 Jan 06
        Public Const DeliDateMustNotEarlierThanOrderDate As String = "50019" '24oct07
        Public Const OZReqDateMustNotEarlierThanOrderDate As String = "50020" '24oct07
        Public Const PapReqDateMustNotEarlierThanOrderDate As String = "50021" '24oct07
        Public Const OutstandingPMExistsAbort As String = "50022" '16 Nov 05
        Public Const PlsSelectLot As String = "50023" '16 Jan 06
        Public Const PRExist As String = "50032"
        Public Const MaxMDIChildExceed As String = "50034" '19 Oct 06
        Public Const NewPMCreated As String = "50038" '4 Jan 07
        Public Const InvalidCodeCompanySuffix As String = "50046"
        Public Const ConfirmCalCostAll As String = "50059"
        Public Const ConfirmCalCostAllFinal As String = "50060"
        Public Const ConfirmCalCostAllRollback As String = "50085"
        Public Const CalCostComplete As String = "50061"
        Public Const CalCostRollback As String = "50086"
        Public Const RemindReleaseDB As String = "50073"
        Public Const ReleasedDB As String = "50074"
        Public Const FollowPO As String = "FOLLOWPO" 'for new_matReceipt, 2011-5-30
        Public Const SEMI_INOK As String = "SEMI_INOK"
        Public Const SEMI_OUTOK As String = "SEMI_OUTOK" 'for semi_in
        Public Const SEMI_INAGAIN As String = "SEMI_INAG"
        Public Const SEMI_OUTAGAIN As String = "SEMI_OUTAG" 'for semi_in
        Public Const ConfirmEvaluate As String = "CFIRMEVAL"
        Public Const ConfirmSchedule As String = "CFIRMSCHED"
        Public Const ConfirmClone As String = "CFIRMCLONE" '08 Mar 2006
        Public Const ConfirmAuto As String = "AUTOALL"
        Public Const ConfirmAutoHasPMDet As String = "HASPMDET"
        Public Const ConfirmAutoError As String = "EMPTYERROR"
        Public Const ConfirmAssign As String = "CFIRMASGN"
        '-- The following msgCode is for new_etc
        Public Const ConfirmPrior As String = "CFIRMPRIOR" '19 oct 05
        Public Const ConfirmHandle As String = "CFIRMHDLE" '8 Nov 05
        'The following msgText is for new_oso.
        Public Const ConfirmOutsource As String = "CFIRMOSO" '17 Oct
        Public Const ConfirmArrangeOutsource As String = "CFIRMPTOSO" '14 Oct
        Public Const ConfirmRollBackOSO As String = "CFIRMRBOSO" '14 Oct
        Public Const ConfirmPending As String = "CFIRMPEND" '20 oct 05
        Public Const ConfirmUnAssign As String = "CFIRMUASGN"
        Public Const ConfirmAdd As String = "CFIRMADD" '22 Feb 2006
        Public Const ConfirmSuppliment As String = "CFIRMSUPP" '22 Feb 2006
        Public Const ConfirmSaveTemplate As String = "CFIRMSAVTP" ' 5 Jan 2006
        Public Const ConfirmDelTemplate As String = "CFIRMDELTP" ' 5 Jan 2006
        Public Const GridDelTemplateRollback As String = "GRIDROLLBK" ' 5 Jan 2006
        Public Const ConfirmEditSerial As String = "CFIRMEDTSR" ' 14 Jan 2006
        Public Const ConfirmEdit As String = "CFIRMEDIT" 'for new_exchangerate, 24-Feburay-2006
        Public Const ChangeValue As String = "CHGVALUE" ' added for new_ExchRate- 22-Oct-2007
        Public Const PrinterError As String = "PRINTERERR" 'for new_SConfirmation, 27-Feburay-2006
        Public Const FormeReceived As String = "FORMEREC" ' 14 Mar 2006
        Public Const SaveFirst As String = "SAVEFIRST" 'for new_scheduler, 21-march-2006
        Public Const ConfirmDelSupplimentRout As String = "CFIRMDELSU" 'for new_JOMaster, 03 Apr 2006
        Public Const OutstandingJOExists As String = "OUTJO" 'for new_JOMaster, 03 Apr 2006
        Public Const FileUp As String = "FILEUP" ' added for new_ExchRate- 04-May-2006
        Public Const SalesForecast As String = "Sales4cast" ' 08 May 2006
        Public Const ChkDateErr As String = "CHKDATEERR" ' 08 May 2006
        Public Const ImportPMS As String = "IMPORTPMS"
        Public Const CheckSOSalesmanError As String = "CHKSOSERR"
        Public Const ConfirmCopy As String = "CCOPY"  'for so/po copy button
        Public Const CopySuccess As String = "COPYSUCC" 'for so/po copy button
        Public Const CopySuccessWithSONum As String = "COPYSUCCWM" 'for so/po copy button
        Public Const ConfirmDeleteAll As String = "CFIRMDELA" 'for new_MntItemExchangeRate, 22 May 2006
        Public Const ManualPredict As String = "MANUALPRE"
        ''' <summary>
        ''' The value "APPAMEND" equals StatusCode.AppAmend, so this message key and that status
        ''' compare equal.
        ''' </summary>
        Public Const ConfirmApproveAmend As String = "APPAMEND"
        Public Const ConfirmToMail As String = "TOMAIL"
        Public Const ConfirmReApprove As String = "REAPPROVE"
        Public Const ConfirmChangeJOMaster As String = "CHANGEJO" ' 18 Jul 2007
        Public Const SOMPersent As String = "SOMPersent"
        Public Const ConfirmCheckCredit As String = "CHECKCREDI" ' 20 Aug 2007
        Public Const ETAAFTETD As String = "ETAAFTETD" 'for new_GoodReceipt, 29 Sep 2007
        ''' <summary>
        ''' These three keys are the bare words CALCULATE, RETRIEVE and COMPLEMENT, with no CFIRM
        ''' prefix unlike most Confirm keys. They equal the ButtonFunction and StatusCode members of
        ''' the same words.
        ''' </summary>
        Public Const ConfirmCalculate As String = "CALCULATE" '--- 21 Jun 2006
        Public Const ConfirmRetrieve As String = "RETRIEVE" '--- 21 Jun 2006
        Public Const ConfirmComplement As String = "COMPLEMENT" '--- 21 Jun 2006
        ''' <summary>
        ''' Inside MsgTextCode, a member named RIGHT takes the place of Microsoft.VisualBasic's
        ''' Right function for unqualified names, because VB identifiers ignore case. Code outside
        ''' this class is unaffected.
        ''' </summary>
        Public Const RIGHT As String = "RIGHT" '--- 20 Sep 2007
        Public Const CheckSI As String = "CHECKSI" '--- 17 Oct 2007
        Public Const ConfirmSendEmail As String = "CFSENDMAIL" ' added for new_ExchRate- 21-Nov-2006
        Public Const NoDeleted As String = "NODELETED"
        Public Const ConfirmSearch As String = "CSEARCH"
        Public Const ISPOST As String = "ISPOST"
        Public Const ISNOTHING As String = "ISNOTHING"
        Public Const CUSTISNULL As String = "CUSTISNULL"
        Public Const PCUSTNULL As String = "PCUSTNULL"
        ''' <summary>
        ''' "Cancel" is mixed case, unlike most keys in this class, so under a binary compare it
        ''' matches only that exact casing.
        ''' </summary>
        Public Const ComfirmCancel As String = "Cancel" ' added for new_editSerial-6-January-2010
        Public Const ExistPCust As String = "EXISTPCUST"
        Public Const NotApproveBYAccount As String = "NOTAPPBYAC"
        Public Const NotPostByCreatedBy As String = "NOTPOST"
        Public Const sendMail As String = "SENDMAIL"
        Public Const NotAllNull As String = "NOTALLNULL"
        Public Const LessThan0 As String = "LESSTHAN0"
        Public Const BatchCopySuccess As String = "BATCHCOPY"
        Public Const NotView As String = "NOTVIEW"

    End Class

    Public Class MsgTextCategory    'For Field MsgCatCode
        Public Const Err As String = "E"
        Public Const Information As String = "I"
        Public Const Question As String = "Q"
    End Class

    ''' <summary>
    ''' Print and PreView equal ButtonFunction.Print and ButtonFunction.Preview, and PrintExPort
    ''' holds "PRINTEXPORT" in upper case despite the casing of its name.
    ''' </summary>
    Public Class ReportMode
        Public Const Print As String = "PRINT"
        Public Const PreView As String = "PREVIEW"
        Public Const PrintExPort As String = "PRINTEXPORT"
    End Class

    ''' <summary>
    ''' RoutingType and PrdCertGroup share the values "PRINT", "BIND" and "ALL". WorkCentreType uses
    ''' WCT codes for similar names, so a routing type string never equals a work centre type value.
    ''' </summary>
    Public Class RoutingType
        Public Const All As String = "ALL" '21 Oct 05
        Public Const Print As String = "PRINT" '21 Oct 05
        Public Const Bind As String = "BIND" '21 Oct 05
        Public Const Arts As String = "ARTS" '21 Oct 05
        Public Const Prepress As String = "PREPRESS" '21 Oct 05
    End Class

    ''' <summary>
    ''' Bind styles are numbered codes BS01 to BS03 that follow declaration order; the value, not
    ''' the member name, is what gets compared.
    ''' </summary>
    Public Class BindStyle
        Public Const Chinese As String = "BS01"
        Public Const Western As String = "BS02"
        Public Const Neither As String = "BS03"
    End Class

    Public Class PrdCertGroup
        Public Const Print As String = "PRINT" '20051011
        Public Const Bind As String = "BIND" '20051011
        Public Const Webpress As String = "WEBPRESS"
        Public Const Postpress As String = "POSTPRESS"
        Public Const Others As String = "OTHERS"
        Public Const BindedGoods As String = "BINDGOODS" '20051011
        Public Const All As String = "ALL" '20051011
    End Class

    ''' <summary>
    ''' Menu codes are a letter followed by two digits. Sorted by code, File, Window, Help and
    ''' System (A01 to A04) come first. SalesInvoice's K01 is declared before Job's D01, so
    ''' declaration order is not code order. A member named System here means that, inside MDIMenu,
    ''' an unqualified System refers to this constant, so the namespace must be written as
    ''' Global.System.
    ''' </summary>
    Public Class MDIMenu
        Public Const File As String = "A01"
        Public Const Common As String = "B01"
        Public Const Item As String = "C01"
        Public Const SalesInvoice As String = "K01"
        Public Const Job As String = "D01"
        Public Const Production As String = "E01"
        Public Const Purchase As String = "F01"
        Public Const Inventory As String = "G01"
        Public Const Logistic As String = "H01"
        Public Const Shipping As String = "J01"
        Public Const Finance As String = "L01"
        Public Const Report As String = "M01"
        Public Const Other As String = "I01"
        Public Const Window As String = "A02"
        Public Const Help As String = "A03"
        Public Const System As String = "A04"
    End Class

    ''' <summary>
    ''' Each loader type value is exactly its member name, including case.
    ''' </summary>
    Public Class XMLLoaderType
        Public Const CtrlLbl As String = "CtrlLbl"
        Public Const MsgText As String = "MsgText"
        Public Const Company As String = "Company"
        Public Const Language As String = "Language"
        Public Const CtrlGridSeq As String = "CtrlGridSeq"
    End Class

    ''' <summary>
    ''' Most values repeat their member name. The exceptions are SalesTargetOfDep
    ''' ("SalesTargetOfDepartment"), SalesTargetOfYeaQua ("SalesTargetOfYearQuarter"),
    ''' PlannigMsgType ("PlanningMsgType") and Invoice_Type ("InvoiceType").
    ''' </summary>
    Public Class ListCommonType
        Public Const Account As String = "Account" '16 Aug 05
        Public Const AddressType As String = "AddressType" '05 Sep 05
        Public Const Area As String = "Area" '16 Aug 05
        Public Const Back As String = "Back" '16 Aug 05
        Public Const BindType As String = "BindType" '16 Aug 05
        Public Const BookType As String = "BookType" '16 Aug 05
        Public Const BoxType As String = "BoxType"
        Public Const CaseBound As String = "CaseBound" '16 Aug 05
        Public Const ChargeType As String = "ChargeType" '16 Aug 05
        Public Const CItemTypeCode As String = "CItemTypeCode" '16 Aug 05
        Public Const Color As String = "Color" '16 Aug 05
        Public Const ColourSepInst As String = "ColourSepInst" '16 Aug 05
        Public Const ColourSepReq As String = "ColourSepReq" '16 Aug 05
        Public Const ColourSepType As String = "ColourSepType" '16 Aug 05
        Public Const CorrectionType As String = "CorrectionType" '16 Aug 05
        Public Const Country As String = "Country" '16 Aug 05
        Public Const CreditLine As String = "CreditLine" '16 Aug 05
        Public Const Currency As String = "Currency" '16 Aug 05
        Public Const CustGroup As String = "CustGroup" '16 Aug 05
        Public Const Department As String = "Department" '17 Aug 05
        Public Const SalesTargetOfDep As String = "SalesTargetOfDepartment" 'for New-SSalesTarget 22 Oct 2007
        Public Const SalesTargetOfYeaQua As String = "SalesTargetOfYearQuarter" 'for New-SSalesTarget 22 Oct 2007
        Public Const DischargePort As String = "DischargePort" '17 Aug 05
        Public Const ShipDoc As String = "ShipDoc" '17 Aug 05
        Public Const VehicleNum As String = "VehicleNum" '16 Sep 05
        Public Const District As String = "District" '20 Sep 05
        Public Const DueCalMethod As String = "DueCalMethod" '20 Sep 05
        Public Const EmployeeType As String = "EmployeeType" '17 Aug 05
        Public Const EndsType As String = "EndsType" '19 Sep 05
        Public Const FilmType As String = "FilmType" '17 Aug 05
        Public Const Finishing As String = "Finishing" '17 Aug 05
        Public Const FreightForwarder As String = "FreightForwarder" '17 Aug 05
        Public Const GlueType As String = "GlueType" '17 Aug 05
        Public Const ItemAC1 As String = "ItemAC1" '18 Aug 05
        Public Const ItemAC2 As String = "ItemAC2" '18 Aug 05
        Public Const ItemAC3 As String = "ItemAC3" '18 Aug 05
        Public Const ItemBrand As String = "ItemBrand" '19 Aug 05
        Public Const ItemTypeCode As String = "ItemTypeCode" '19 Aug 05
        Public Const LangType As String = "LangType"
        Public Const LoadingPort As String = "LoadingPort" '19 Aug 05
        Public Const NotchBound As String = "NotchBound" '19 Aug 05
        Public Const PackingUnit As String = "PackingUnit" '19 Aug 05
        Public Const PalletLocation As String = "PalletLocation" '20 Aug 05
        Public Const PalletType As String = "PalletType" '20 Aug 05
        Public Const PalletTypeNeg As String = "PalletTypeNeg" '20 Aug 05
        Public Const PaperBack As String = "PaperBack" '20 Aug 05
        Public Const PaperBrand As String = "PaperBrand" '20 Aug 05
        Public Const PaperForm As String = "PaperForm" '20 Aug 05
        Public Const PaperGrain As String = "PaperGrain" '20 Aug 05
        Public Const PaperSource As String = "PaperSource" '20 Aug 05
        Public Const PaperType As String = "PaperType" '20 Aug 05
        Public Const PPLaminate As String = "PPLaminate" '22 Aug 05
        Public Const PPPaperSource As String = "PPPaperSource" '22 Aug 05
        Public Const PriceTerm As String = "PriceTerm" '22 Aug 05
        Public Const ProofInInfo As String = "ProofInInfo" '22 Aug 05
        Public Const ProofType As String = "ProofType" '22 Aug 05
        Public Const RetToVenReason As String = "RetToVenReason" '23 Aug 05
        Public Const RetToWHReason As String = "RetToWHReason" '23 Aug 05
        Public Const SpecialBind As String = "SpecialBind" '23 Aug 05
        Public Const SuppGroup As String = "SuppGroup" '23 Aug 05
        Public Const SuppType As String = "SuppType" '23 Aug 05
        Public Const TransportTypeL1 As String = "TransportTypeL1" '23 Aug 05
        Public Const Unit As String = "Unit" '23 Aug 05
        ''' <summary>
        ''' Inside ListCommonType, the names UOMType and RoutingType refer to these String
        ''' constants, not to the nested classes of the same names. Code placed in this class would
        ''' have to qualify those classes to reach them.
        ''' </summary>
        Public Const UOMType As String = "UOMType" '23 Aug 05
        Public Const VAT As String = "VAT" '24 Aug 05
        Public Const Via As String = "Via" '24 Aug 05
        Public Const Warehouseman As String = "Warehouseman" '24 Aug 05
        Public Const WiroBound As String = "WiroBound" '24 Aug 05
        Public Const WiroHole As String = "WiroHole" '24 Aug 05
        Public Const WorkCentre As String = "WorkCentre" '11 Oct 05
        Public Const FailReason As String = "FailReason" '04 Nov 05
        Public Const AdjReason As String = "AdjReason" '04 Nov 05
        Public Const PaperAC1 As String = "PaperAC1" '04 Nov 05
        Public Const PaperAC2 As String = "PaperAC2" '04 Nov 05
        Public Const PaperAC3 As String = "PaperAC3" '04 Nov 05
        Public Const FNG As String = "FNG" '04 Nov 05
        Public Const ProductCategory As String = "ProductCategory" '04 Nov 05
        Public Const Shift As String = "Shift" '08 Nov 05
        Public Const RoutingType As String = "RoutingType" '08 Nov 05
        Public Const PlannigMsgType As String = "PlanningMsgType" '08 Nov 05 new_mpscheduler.ascx
        Public Const Packing As String = "Packing" '16 Nov 05
        Public Const Delivery As String = "Delivery" '16 Nov 05
        Public Const Declaration As String = "Declaration" '16 Nov 05
        Public Const AmendReasonType As String = "AmendReasonType" '20 Sep 05
        Public Const OSOReason As String = "OSOReason" 'added on 09 Nov 05
        Public Const PrePressFormeIssueType As String = "PrePressFormeIssueType"
        Public Const OSORemark As String = "OSORemark" 'added on 09 Nov 05
        Public Const PrdCertRemark As String = "PrdCertRemark" 'added on 14 Nov 05
        Public Const DelayType As String = "DelayType" 'added for new_JOSchedule.ascx.vb  15 Nov 05
        Public Const OSODelayType As String = "OSODelayType" 'added for new_ososchedule.ascx.vb  25 Nov 05
        Public Const OverseaOffice As String = "OverseaOffice" '09 Jan 06
        Public Const CartonRouting As String = "CartonRouting" 'added on 26 Jan 06
        Public Const Invoice_Type As String = "InvoiceType" ' added on 18 Feb 2006
        Public Const SalesOffice As String = "SalesOffice" ' added for new_newKPI.ascx on 08 May 2006
        Public Const SalesGroup As String = "SalesGroup"  'added on 24oct07
        Public Const MarketType As String = "MarketType"   '25Oct07
    End Class

    ''' <summary>
    ''' The member named System hides the System namespace for unqualified names inside this class,
    ''' just as in MDIMenu.
    ''' </summary>
    Public Class AlertMsgType     'For Field AlertCode
        Public Const System As String = "SYSTEM"
        Public Const User As String = "USER"
    End Class

    ''' <summary>
    ''' MAVOID4REJ and PAVOID4REJ differ only in their first letter, so a comparison on the tail of
    ''' the string would not tell them apart.
    ''' </summary>
    Public Class AlertMsgSource     'For Field AlertSource
        Public Const GRNPost As String = "GRNPOST"
        Public Const GRNVoid As String = "GRNVOID"
        Public Const Manual As String = "MANUAL"
        Public Const MAVoid4Rej As String = "MAVOID4REJ"
        Public Const PAVoid4Rej As String = "PAVOID4REJ"
    End Class

    ''' <summary>
    ''' Work centre types run WCTA to WCTF in declaration order. The same words (Print, Bind,
    ''' PrePress, Webpress) appear as plain text in RoutingType and PrdCertGroup.
    ''' </summary>
    Public Class WorkCentreType
        Public Const Webpress As String = "WCTA"
        Public Const Print As String = "WCTB"
        Public Const Bind As String = "WCTC"
        Public Const Art As String = "WCTD"
        Public Const PrePress As String = "WCTE"
        Public Const PrintingDown As String = "WCTF"
    End Class

    ''' <summary>
    ''' Each key here has a member of the same name in bbrMainGroupText. Key1MONTH, Key1WEEK,
    ''' Key2WEEK and Key3WEEK carry a prefix because identifiers cannot start with a digit.
    ''' KeyFUNCTION, KeyIN and KeyRETURN carry one because Function, In and Return are VB keywords.
    ''' </summary>
    Public Class bbrMainGroupKey
        Public Const Key1MONTH As String = "1MONTH"
        Public Const Key1WEEK As String = "1WEEK"
        Public Const Key2WEEK As String = "2WEEK"
        Public Const Key3WEEK As String = "3WEEK"
        Public Const ALL As String = "ALL"
        Public Const AMEND As String = "AMEND"
        Public Const APPROVE As String = "APPROVE"
        Public Const CLOSE As String = "CLOSE"
        Public Const CONSOL As String = "CONSOL"
        Public Const CUST As String = "CUST"
        Public Const DELETE As String = "DELETE"
        Public Const DRAFT As String = "DRAFT"
        Public Const KeyFUNCTION As String = "FUNCTION"
        Public Const KeyIN As String = "IN"
        Public Const ISSUE As String = "ISSUE"
        Public Const ITM As String = "ITM"
        Public Const LIST As String = "LIST"
        Public Const OPEN As String = "OPEN"
        Public Const OUT As String = "OUT"
        Public Const PAP As String = "PAP"
        Public Const PENDING As String = "PENDING"
        Public Const POST As String = "POST"
        Public Const PROCESS As String = "PROCESS"
        Public Const READ As String = "READ"
        Public Const RELEASE As String = "RELEASE"
        Public Const REPORT As String = "REPORT"
        Public Const RESERVE As String = "RESERVE"
        Public Const SCHEDULE As String = "SCHEDULE"
        Public Const KeyRETURN As String = "RETURN"
        Public Const TODAY As String = "TODAY"
        Public Const UNALLO As String = "UNALLO"
        Public Const UNREAD As String = "UNREAD"
        Public Const UNRESERVE As String = "UNRESERVE"
        Public Const VOID As String = "VOID"
        Public Const YESTERDAY As String = "YESTERDAY"
        Public Const ASSIGN As String = "ASSIGN"
        Public Const UNASSIGN As String = "UNASSIGN"
        Public Const FINISH As String = "FINISH"
        Public Const SUMMARIZE As String = "SUMMARIZE" '20 Oct 05
    End Class

    ''' <summary>
    ''' The captions are Chinese text and line up with bbrMainGroupKey only by member name, so
    ''' adding a key means adding a text with the identical name. The ISSUE, RESERVE and UNRESERVE
    ''' captions are the same strings as in bbrMainItemText.
    ''' </summary>
    Public Class bbrMainGroupText
        Public Const Key1MONTH As String = "一個月"
        Public Const Key1WEEK As String = "一星期"
        Public Const Key2WEEK As String = "兩星期"
        Public Const Key3WEEK As String = "三星期"
        Public Const ALL As String = "已處理" '16 Sep 2005
        Public Const AMEND As String = "更正中" '16 Sep 2005
        Public Const APPROVE As String = "已批核" '16 Sep 2005
        Public Const CLOSE As String = "已完成" '16 Sep 2005
        Public Const CONSOL As String = "已綜合" '16 Sep 2005
        Public Const CUST As String = "客供物料" '16 Sep 2005
        Public Const DELETE As String = "已刪除" '16 Sep 2005
        Public Const DRAFT As String = "初稿" '16 Sep 2005
        Public Const KeyFUNCTION As String = "功能" '16 Sep 2005
        Public Const KeyIN As String = "已入庫" '16 Sep 2005
        Public Const ISSUE As String = "領用"
        Public Const ITM As String = "物料"
        Public Const LIST As String = "列表" '16 Sep 2005
        Public Const OPEN As String = "盤點中" '16 Sep 2005
        Public Const OUT As String = "已出庫" '16 Sep 2005
        Public Const PAP As String = "紙張"
        Public Const PENDING As String = "收貨後配用"
        Public Const POST As String = "已過帳" '16 Sep 2005
        Public Const PROCESS As String = "處理中" '16 Sep 2005
        Public Const READ As String = "巳讀取" '16 Sep 2005
        Public Const RELEASE As String = "已解放" '16 Sep 2005
        Public Const REPORT As String = "報表" '16 Sep 2005
        Public Const RESERVE As String = "預留" '16 Sep 2005
        Public Const SCHEDULE As String = "已排程" '20oct5
        Public Const KeyRETURN As String = "回倉" '16 Sep 2005
        Public Const TODAY As String = "今天" '16 Sep 2005
        Public Const UNALLO As String = "未處理" '16 Sep 2005
        Public Const UNREAD As String = "未讀取"
        Public Const UNRESERVE As String = "預留解放"
        Public Const VOID As String = "已註銷" '16 Sep 2005
        Public Const YESTERDAY As String = "昨天" '16 Sep 2005
        Public Const ASSIGN As String = "已排產" '20 Sep 05
        Public Const FINISH As String = "已完工"
        Public Const UNASSIGN As String = "未排產" '21 Sep 05
        Public Const SUMMARIZE As String = "已匯總"  '20 Oct 05
    End Class

    ''' <summary>
    ''' Each of the fifty item keys has a same-named member in bbrMainItemText and in
    ''' bbrMainItemLargeImageIndex. Values equal the member names apart from the Key prefix on
    ''' KeyIN, KeyNEW and KeyRETURN; KeyNEW's "NEW" equals ButtonFunction.Add.
    ''' </summary>
    Public Class bbrMainItemKey
        Public Const ALLO As String = "ALLO"
        Public Const AMEND As String = "AMEND"
        Public Const APPROVE As String = "APPROVE"
        Public Const CLONE As String = "CLONE" ' 07 Mar 2006
        Public Const CLOSE As String = "CLOSE"
        Public Const CONSOL As String = "CONSOL"
        Public Const DELETE As String = "DELETE"
        Public Const EDIT As String = "EDIT"
        Public Const ENQUIRY As String = "ENQUIRY"
        Public Const EXPORT As String = "EXPORT"
        Public Const KeyIN As String = "IN"
        Public Const INOUTHIST As String = "INOUTHIST"
        Public Const ISSUE As String = "ISSUE"
        Public Const MOVEMENT As String = "MOVEMENT"
        Public Const KeyNEW As String = "NEW"
        Public Const NEWPM As String = "NEWPM"
        Public Const OUT As String = "OUT"
        Public Const POST As String = "POST"
        Public Const PR As String = "PR"
        Public Const PRELEASE As String = "PRELEASE"
        Public Const PRINT As String = "PRINT"
        Public Const PRINTCPIN As String = "PRINTCPIN"
        Public Const PRINTCPOUT As String = "PRINTCPOUT"
        Public Const PRINTTAG As String = "PRINTTAG"
        Public Const PROMOTION As String = "PROMOTION"
        Public Const READ As String = "READ"
        Public Const REALLOCATE As String = "REALLOCATE"
        Public Const RELEASE As String = "RELEASE"
        Public Const REOPEN As String = "REOPEN"
        Public Const RESERVE As String = "RESERVE"
        Public Const SCHEDULE As String = "SCHEDULE"
        Public Const KeyRETURN As String = "RETURN"
        Public Const ROLLBACK As String = "ROLLBACK"
        Public Const SUSPEND As String = "SUSPEND"
        ''' <summary>
        ''' The item keys include UDM edits 1, 2, 3, 5 and 6 only. ButtonFunction also has 4, 7, 8
        ''' and 10.
        ''' </summary>
        Public Const UDM1EDIT As String = "UDM1EDIT" '04 OCT 2005
        Public Const UDM2EDIT As String = "UDM2EDIT" '04 OCT 2005
        Public Const UDM3EDIT As String = "UDM3EDIT" '04 OCT 2005
        Public Const UDM5EDIT As String = "UDM5EDIT" '21Oct2008
        Public Const UDM6EDIT As String = "UDM6EDIT" 'Jan-09-2009
        Public Const UNRESERVE As String = "UNRESERVE"
        Public Const VOID As String = "VOID"
        Public Const ASSIGN As String = "ASSIGN" '20 Sep 05
        Public Const EDITSERIAL As String = "EDITSERIAL" ' 14 Jan 2006
        Public Const ENQUIRY1 As String = "ENQUIRY1" '05 Apr 2006
        Public Const ENQUIRY2 As String = "ENQUIRY2" '05 Apr 2006
        Public Const GENROUTE As String = "GENROUTE" '09 Jan 05
        Public Const UNASSIGN As String = "UNASSIGN" '21 Sep 05
        Public Const SUMMARIZE As String = "SUMMARIZE"  ' 20 Oct 05
        'for semi_in
        Public Const SEMI_IN As String = "SEMI_IN"
        Public Const SEMI_OUT As String = "SEMI_OUT"
    End Class

    ''' <summary>
    ''' Several captions are repeated. EDIT, UDM1EDIT and UDM2EDIT share one caption string, and
    ''' VOID and ROLLBACK share another, so these items are told apart by key, not by text.
    ''' </summary>
    Public Class bbrMainItemText
        Public Const ALLO As String = "預配" '16 Sep 2005
        Public Const AMEND As String = "更改" '16 Sep 2005
        Public Const APPROVE As String = "批核" '16 Sep 2005
        Public Const CLONE As String = "複製" ' 07 Mar 2006
        Public Const CLOSE As String = "結存" '16 Sep 2005
        Public Const CONSOL As String = "綜合" '16 Sep 2005
        Public Const DELETE As String = "刪除" '16 Sep 2005
        Public Const EDIT As String = "修改" '16 Sep 2005
        Public Const ENQUIRY As String = "查閱" '16 Sep 2005
        Public Const EXPORT As String = "匯出" '16 Sep 2005
        Public Const KeyIN As String = "入庫" '16 Sep 2005
        Public Const INOUTHIST As String = "出入貨記錄"
        Public Const ISSUE As String = "領用"
        Public Const MOVEMENT As String = "轉倉"
        Public Const KeyNEW As String = "新增" '16 Sep 2005
        Public Const NEWPM As String = "新增備料單"
        Public Const OUT As String = "出庫" '16 Sep 2005
        Public Const POST As String = "過帳" '16 Sep 2005
        Public Const PR As String = "採購需求單"
        Public Const PRELEASE As String = "部份解放"
        Public Const PRINT As String = "列印" '16 Sep 2005
        Public Const PRINTCPIN As String = "列印切紙入貨"  '29 Nov 2005
        Public Const PRINTCPOUT As String = "列印切紙出貨"  '29 Nov 2005
        Public Const PRINTTAG As String = "列印識別標示"
        Public Const PROMOTION As String = "推介" '16 Sep 2005
        Public Const READ As String = "標示為巳讀取"
        Public Const REALLOCATE As String = "再預配"
        Public Const RELEASE As String = "解放" '16 Sep 2005
        Public Const REOPEN As String = "發還" '16 Sep 2005
        Public Const RESERVE As String = "預留"
        Public Const SCHEDULE As String = "排程"
        Public Const KeyRETURN As String = "退倉" '16 Sep 2005
        Public Const ROLLBACK As String = "註銷" '16 Sep 2005
        Public Const SUSPEND As String = "停用"
        Public Const UDM1EDIT As String = "修改" '16 Sep 2005
        Public Const UDM2EDIT As String = "修改" '16 Sep 2005
        Public Const UDM3EDIT As String = "修改備註" '16 Sep 2005
        Public Const UDM5EDIT As String = "修改單價" '21 Oct 2008
        Public Const UDM6EDIT As String = "特別修改"
        Public Const UNRESERVE As String = "預留解放"
        Public Const VOID As String = "註銷" '16 Sep 2005
        Public Const ASSIGN As String = "安排工序日/時間" '20 Sep 05
        Public Const EDITSERIAL As String = "修改機台序號" '14 Jan 2006
        Public Const ENQUIRY1 As String = "查閱機台飽和度" '05 Apr 2006
        Public Const ENQUIRY2 As String = "查閱工序日安排" '06 Apr 2006
        Public Const GENROUTE As String = "產生工序" '09 Jan 05
        Public Const UNASSIGN As String = "解放排程" '21 Sep 05
        Public Const SUMMARIZE As String = "匯總" ' 20 Oct 05
        'for semi_in
        Public Const SEMI_IN As String = "半成品入庫"
        Public Const SEMI_OUT As String = "半成品出庫"
    End Class

    ''' <summary>
    ''' The indexes range from 0 (KeyNEW) to 28 (CLONE). Thirteen keys share 24, and nine share 1:
    ''' AMEND, EDIT, ASSIGN, EDITSERIAL and the five UDM edits.
    ''' </summary>
    Public Class bbrMainItemLargeImageIndex
        Public Const ALLO As Int32 = 8 '16 Sep 2005
        Public Const AMEND As Int32 = 1 '16 Sep 2005
        Public Const APPROVE As Int32 = 3 '16 Sep 2005
        Public Const CLONE As Int32 = 28 ' 07 Mar 2006
        Public Const CLOSE As Int32 = 4 '16 Sep 2005
        Public Const CONSOL As Int32 = 3 '16 Sep 2005
        Public Const DELETE As Int32 = 2 '16 Sep 2005
        Public Const EDIT As Int32 = 1 '16 Sep 2005
        Public Const ENQUIRY As Int32 = 7 '16 Sep 2005
        Public Const EXPORT As Int32 = 20 '19 Oct 2005
        Public Const KeyIN As Int32 = 3 '16 Sep 2005
        Public Const INOUTHIST As Int32 = 24 '06 Dec 2005
        Public Const ISSUE As Int32 = 24  '15 Oct 2005
        Public Const MOVEMENT As Int32 = 24  '15 Oct 2005
        Public Const KeyNEW As Int32 = 0 '16 Sep 2005
        Public Const NEWPM As Int32 = 24  '15 Oct 2005
        Public Const OUT As Int32 = 3 '15 Oct 2005
        Public Const POST As Int32 = 3  '15 Oct 2005
        Public Const PR As Int32 = 24  '15 Oct 2005
        Public Const PRELEASE As Int32 = 24  '15 Oct 2005
        Public Const PRINT As Int32 = 6 '16 Sep 2005
        Public Const PRINTCPIN As Int32 = 6 '16 Sep 2005
        Public Const PRINTCPOUT As Int32 = 6 '16 Sep 2005
        Public Const PRINTTAG As Int32 = 6 '16 Sep 2005
        Public Const PROMOTION As Int32 = 24 '16 Sep 2005
        Public Const READ As Int32 = 24  '15 Oct 2005
        Public Const REALLOCATE As Int32 = 24  '15 Oct 2005
        Public Const RELEASE As Int32 = 24  '15 Oct 2005
        Public Const REOPEN As Int32 = 24  '15 Oct 2005
        Public Const RESERVE As Int32 = 8  '15 Oct 2005
        Public Const SCHEDULE As Int32 = 8 '20 Sep 05
        Public Const KeyRETURN As Int32 = 24 '16 Sep 2005
        Public Const ROLLBACK As Int32 = 5 '16 Sep 2005
        Public Const SUSPEND As Int32 = 24 '25 Oct 2005
        Public Const UDM1EDIT As Int32 = 1 '16 Sep 2005
        Public Const UDM2EDIT As Int32 = 1 '04 Oct 2005
        Public Const UDM3EDIT As Int32 = 1 '04 Oct 2005
        Public Const UDM5EDIT As Int32 = 1 ' 21 Oct 2008
        Public Const UDM6EDIT As Int32 = 1 'Jan-09-2009
        Public Const UNRESERVE As Int32 = 9  '15 Oct 2005
        Public Const VOID As Int32 = 5 '16 Sep 2005
        Public Const ASSIGN As Int32 = 1 '20 Sep 2005
        Public Const EDITSERIAL As Int32 = 1 ' 14 Jan 2006
        Public Const ENQUIRY1 As Int32 = 7 ' 05 Apr 2006
        Public Const ENQUIRY2 As Int32 = 7 ' 06 Apr 2006
        Public Const GENROUTE As Int32 = 18 '09 Jan 2006
        Public Const UNASSIGN As Int32 = 9 '21 Sep 2005
        Public Const SUMMARIZE As Int32 = 3 ' 20 Oct 05
        'for semi_in
        Public Const Semi_IN As Int32 = 22
        Public Const Semi_OUT As Int32 = 23
    End Class

    ''' <summary>
    ''' SubJect holds "SUBJECT"; only its member name is mixed case, and all three mail values are
    ''' upper case.
    ''' </summary>
    Public Class Message     'For MailSend
        Public Const SubJect As String = "SUBJECT"
        Public Const EmailBody As String = "BODY"
        Public Const FromPerson As String = "FROMPERSON"
    End Class
End Module
End Namespace
