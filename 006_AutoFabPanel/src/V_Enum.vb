''' <summary>
''' Keeps dialog settings in Shared fields grouped by class, so the whole process holds one copy of
''' each value that any code can read or write without passing objects. No constructors or methods
''' exist, and every field except MAX starts at 0 or False until something assigns it. A write is
''' seen by every later reader, so the order in which dialogs and their consumers run decides what
''' each one sees.
''' </summary>
Public Class DLGV_PinMain
    ''' <summary>
    ''' MAX matches the upper bound of the pinType arrays below, which hold eight entries, 0 to 7.
    ''' It is a Shared field, not a constant, so it can be reassigned, and doing so does not resize
    ''' those arrays.
    ''' </summary>
    Public Shared MAX As Integer = 7
    Public Shared unit As Integer '0-inch 1-mm
    Public Shared count As Integer
    Public Shared CountLeftDown As Integer
    Public Shared bupdown, bleftright As Boolean
    Public Shared DistPanel As Double
    Public Shared DistPin As Double
    Public Shared PinSize As Double
    Public Shared bPinOffset As Boolean
    Public Shared iPinOffsetSide As Integer
    Public Shared PinOffsetDist As Double
End Class
Public Class DLGV_PinMap
    Public Shared mode As Integer '0=up 1=down 2=none 
End Class

Public Class DLGV_PinINN
    Public Shared unit As Integer
    Public Shared size As Double
    ''' <summary>
    ''' There are eight slots, indices 0 to 7, and each starts at 0. DLGV_PinOut.pinType is a
    ''' separate array with the same layout, so writing one leaves the other unchanged.
    ''' </summary>
    Public Shared pinType(7) As Integer '0=normal 1=flashSQ 2=tear 3=match 4=img
End Class
Public Class DLGV_PinOut
    Public Shared unit As Integer
    Public Shared size As Double
    Public Shared pinType(7) As Integer
    Public Shared bMaskArea As Boolean
End Class
Public Class DLGV_PinMask
    Public Shared unit As Integer
    Public Shared size As Double
    Public Shared type As Integer
End Class
Public Class DLGV_PinSilk
    Public Shared unit As Integer
    Public Shared size As Double
End Class


Public Class DLGV_BarInn
    Public Shared brun As Boolean
    Public Shared mode As Integer '0 all 1 largest 2 none
    Public Shared unit As Integer
    Public Shared margin As Double
    Public Shared edge As Double
    Public Shared apersize As Double
    Public Shared space As Double

    Public Shared baddstrength As Boolean
    Public Shared strengthLineleng As Double
    Public Shared bsandwichLine As Boolean ' apr30,2014
    Public Shared sandiwichSide As Integer ' apr30, 2014
    Public Shared sandwichDist As Double
    Public Shared spokecount_left As Integer
    Public Shared spokecount_right As Integer
    Public Shared spokecount_up As Integer
    Public Shared spokecount_down As Integer
    Public Shared spokewidth As Double
    Public Shared IsSpokeStagger As Boolean

End Class
Public Class DLGV_BarOut
    Public Shared brun As Boolean
    Public Shared unit As Integer
    Public Shared margin As Double
    Public Shared edge As Double
End Class
Public Class DLGV_BarMask
    Public Shared mode As Integer '0 all 1 largest 2 none
    Public Shared unit As Integer
    Public Shared margin As Double
    Public Shared edge As Double


    Public Shared baddbox As Boolean
    Public Shared boxDist As Double

End Class
