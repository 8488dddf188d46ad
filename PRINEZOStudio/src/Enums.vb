''' <summary>
''' Declares the enumerations the program shares: model and file formats, the operation in progress,
''' progress value keys and, inside CustomDataTypes, option categories and control kinds.
''' </summary>
Public Enum eModelTypes
    eiMPS
    eiAMPL
    eiTriplet
    eiLindo
    eiMPL
    eiNone
End Enum

Public Enum CurrentOp
    OpOptimize
    OpCheckSyntax
    OpConvert
    OpNone
End Enum

Public Enum eFileTypes
    eiMPS
    eiAMPLMod
    eiTriplet
    eiLindo
    eiDat
    eiSTA
    eiLPS
    eiIPS
    eiMSS
    eiMPL
    eiLog
    eiOther
End Enum

Public Enum eProgressValues
    ei_xnodes
    ei_xipfun
    ei_xiter
    ei_xcmgap
    ei_xzlbnd
    ei_xzubnd
    ei_xnints
    ei_xiptim
    ei_xnif
    ei_xlpfun
    ei_xlptim
End Enum

Namespace CustomDataTypes
Public Enum eCategory
    ''' <summary>
    ''' eNix1 has value 0, the default of an eCategory that was never set.
    ''' </summary>
    eNix1
    eDir
    eRes
    eLP
    eIP
    eMisc
    eTol
    eFile
    eMPS
End Enum

Public Enum eControl
    eNix2
    eRadioButton
    eCheckBox
    eComboBox
    eEditBox
End Enum
End Namespace
