''' <summary>
''' The pin shape codes that ClsAct_CreatePin.vb imports from here. The values are the integers
''' that its twin ClsAct_CreatePinNew.vb tests in the same branches (DLGV_PinINN/PinOut.pinType,
''' DLGV_PinMask.type, DLGV_BarMask.mode, DLGV_PinMap.mode).
''' </summary>
Public Module GlobalVariable
    Public Enum PinType
        Round = 0
        SquareRound = 1
        SquareWithFillet = 2
        Square = 3
        NTS = 4
    End Enum

    Public Enum BarMaskPinType
        Round = 0
        Square = 1
        RoundwithPad = 2
    End Enum

    Public Enum BarMaskpinMode
        Square = 0
    End Enum

    Public Enum PinMapMode
        Circle = 0
    End Enum
End Module

''' <summary>
''' The side of the panel a manual item is placed on, as MDL_GetManualCreationSide gives it and
''' MDL_GetManualCreateLocationRatioX/Y read it: 1 below the panel, 2 right, 3 above, 4 left.
''' </summary>
Public Enum CLS_Side
    Soldering_Side = 1
    Opposite_Soldering_Side = 2
    Solder_Mask_Side = 3
    Opposite_Solder_Mask_Side = 4
End Enum

''' <summary>
''' The side of the bed a sandwich line is drawn on, in the order of Frm_SetBar_INN's side list.
''' </summary>
Public Enum enumSW_side
    left = 0
    down = 1
    right = 2
    up = 3
End Enum
