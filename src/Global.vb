' Declares the shared enumerations used for language, toolbar categories and functions, popups,
' searches, filter operators, caption defaults, companies, grids and field sizes and type codes.
' Members without explicit values count up from 0 in declaration order, so inserting or reordering
' one changes the numbers of every member after it.
Option Explicit On
Option Strict On

Namespace Library

#Region " Enumeration "

''' <summary>
''' None is 0, so an unset variable reads as None; ENG is 1, CHT 2 and CHS 3.
''' </summary>
Public Enum EnumLangSeq
  None
  ENG
  CHT
  CHS
End Enum

''' <summary>
''' Starts at 1, so the default 0 of an unset variable matches no member; Logistic ends at 7.
''' </summary>
Public Enum EnumBBarCatagory
  Common = 1
  Material
  Job
  Production
  Purchase
  Inventory
  Logistic
End Enum

''' <summary>
''' Add is 1 and Consolidate is 7; 0 again names no member.
''' </summary>
Public Enum EnumBBarFunction
  Add = 1
  Edit
  Delete
  Post
  Close
  Void
  Consolidate
End Enum

''' <summary>
''' Paper is 0, so it is also the value of any unset variable of this type.
''' </summary>
Public Enum EnumCommonPopupType
  Paper
  Material
  CustItem
  InventoryLocation
  Customer
  Supplier
  JO
  Outsource
  Procedure
End Enum

''' <summary>
''' None is 0 and the other members take consecutive numbers, so adding new members at the end keeps
''' existing numbers unchanged.
''' </summary>
Public Enum EnumSearchType
  None
  Paper
  Paper4UnplanIssue
  Paper4Adjustment
  Paper4Movement
  Paper4ChangeType
  Paper4Split
  Paper4Reserve
  Paper4MIDet_Popup2
  Paper4ItemReturn
  Paper4PMDet
  Paper4CPM
  Paper4CPD
  Paper4ShipOut
  Material4Reserve
  Item
  Item4UnplanIssue
  Item4Adjustment
  Item4Movement
  Item4ChangeType
  Item4Split
  Item4MID3
  Item4ItemReturn
  Item4PMDet
  Item4ShipOut
  CustItem
  CustItem4UnplanIssue
  CustItem4Adjustment
  CustItem4Movement
  CustItem4ChangeType
  CustItem4Split
  CustItem4Reserve
  CustItem4ItemReturn
  CustItem4PMDet
  CustItem4CPM
  CustItem4CPD
  CustItem4ShipOut
  Customer
  Supplier
  ShipInst
  Vehicle
  PrintName
  PackingList
  PickSupper
  SuppProfile
  DeliveryCompany
  EnclosureNote
  SO
  Customer4Invoice
  Customer4Poteritial
End Enum

''' <summary>
''' Equal is 0 and NotIsEmpty is 15; Between and NotBetween are 6 and 7.
''' </summary>
Public Enum EnumConditionOperator
  Equal
  NotEqual
  GreaterThan
  LessThan
  GreaterThanOrEqualTo
  LessThanOrEqualTo
  Between
  NotBetween
  Contains
  NotContains
  BeginsWith
  EndsWith
  IsNull
  NotIsNull
  IsEmpty
  NotIsEmpty
End Enum

''' <summary>   
'''   Possible value of the EmptyCaption system variable. 
'''   You will be usilizing this enumeration constant 
'''   if you plan to use this global system variable.
''' </summary>
''' <remarks>
'''   Syntax:
'''   Library.EnumEmptyCaptionBehaviour.ControlName
'''   Library.EnumEmptyCaptionBehaviour.EmptyString
''' </remarks>
Public Enum EnumEmptyCaptionBehaviour
  ControlName       '   Display the control name by default
  EmptyString       '   Empty string by default
End Enum
#End Region

#Region " Constant "


  ''' <summary>
  ''' None is 0 and matches no Select Case in Company, so Company's properties return Nothing or 0
  ''' for it. HongKong is 1, ShenZhen 2 and GuangDong 3, which differ from the row indexes Company
  ''' reads.
  ''' </summary>
  Public Enum EnumCompanySeq
    None
    HongKong
    ShenZhen
    GuangDong
  End Enum

''' <summary>
''' Module members are promoted to the enclosing namespace, so these enums can be used without the
''' module name.
''' </summary>
Public Module EnumUDT

  ''' <summary>
  ''' Holds one size per name, and many names match members of EnumUDTType. ActionOn, LangID and
  ''' CompanyID are 0.
  ''' </summary>
  Public Enum EnumUDTSize
    ActionBy = 10
    ActionOn = 0
    CPNum = 15
    DNNum = 15
    FuncID = 20
    GRNNum = 15
    CGRNNum = 15
    UGRNNum = 15
    ID = 10
    INTNum = 15
    InvNum = 15
    IQCNum = 15
    ItemNum = 20
    LangID = 0
    LotNum = 15
    MANum = 15
    MINum = 15
    OSDNum = 15
    OSGRNNum = 15
    OSNum = 15
    PANum = 15
    PMNum = 15
    PONum = 15
    PrintNum = 15
    PRNum = 15
    RINum = 15
    RTVNum = 15
    SigText = 50
    SONum = 15
    WHLoc = 15
    MSNum = 15
    UPINum = 15
    ITMONum = 15
    ITCTNum = 15
    ITRNum = 15
    CompanyID = 0
    ITRSNum = 15
    ILSNum = 15
    ITMAdjNum = 15
    STNum = 15
    SOTNum = 15
    SINNum = 15
    OrderNum = 30
    PurNum = 20
  End Enum


  ''' <summary>
  ''' Holds an explicit numeric code per name. Many names share a code, which an enum allows.
  ''' </summary>
  Public Enum EnumUDTType
    ActionBy = 22
    ActionOn = 4
    CPNum = 22
    DNNum = 22
    FuncID = 22
    GRNNum = 22
    CGRNNum = 22
    UGRNNum = 22
    ID = 22
    INTNum = 22
    InvNum = 22
    IQCNum = 22
    ItemNum = 22
    LangID = 20
    LotNum = 22
    MANum = 22
    MINum = 22
    OSDNum = 22
    OSGRNNum = 22
    OSNum = 22
    PANum = 22
    PMNum = 22
    PONum = 22
    PrintNum = 22
    PRNum = 22
    RINum = 22
    RTVNum = 22
    SigText = 22
    SONum = 22
    WHLoc = 22
    MSNum = 22
    UPINum = 22
    ITMONum = 22
    ITCTNum = 22
    ITRNum = 22
    CompanyID = 20
    ITRSNum = 22
    ILSNum = 22
    ITMAdjNum = 22
    STNum = 22
    SOTNum = 22
    SINNum = 22
    OrderNum = 22
    PurNo = 12
    PrintNo = 12
    PruNoN = 12
    PrintName = 12
  End Enum

End Module


''' <summary>
''' None is 0, PaperAC1 is 1 and PaperAC2 is 2.
''' </summary>
Public Enum EnumComboType
  None
  PaperAC1
  PaperAC2
End Enum

''' <summary>
''' Sequence is 0, Group is 1 and Sort is 2.
''' </summary>
Public Enum GridTemplateType
  Sequence
  Group
  Sort
End Enum

#End Region

End Namespace
