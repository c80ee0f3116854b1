''' <summary>
''' Defines plain setting holders, one class per dialog or manual item, whose properties store and
''' return values without range checks. The LayerRatio coordinates are the one case where a value
''' changes form: it is converted to text when stored and back to a number when read.
''' Struct_ManualItemsProperties supplies a side, a location unit and an X/Y location ratio, which
''' the manual-item classes inherit, so any of them can be handled through that base type. Several
''' classes expose indexed properties over fixed arrays, and an index outside an array's bounds
''' throws IndexOutOfRangeException. Despite the Struct_ prefix these are all classes, so assigning
''' one variable to another shares a single instance.
''' </summary>
Public Class Struct_DialogValue_InnHole
    ''' <summary>
    ''' These auto-implemented properties start at 0 or False and accept any value, including
    ''' negative counts and distances. Nothing ties xCount to xDist or eachcount to eachDist, so
    ''' callers must keep such pairs consistent themselves.
    ''' </summary>
    Public Property brun As Boolean
    Public Property unit As Integer
    Public Property mode As Integer
    Public Property xCount As Integer
    Public Property yCount As Integer
    Public Property xDist As Double
    Public Property yDist As Double
    Public Property Dist2Panel As Double
    Public Property size() As Double
    Public Property eachcount As Integer
    Public Property eachDist As Double
End Class

Public Class Struct_DialogValue_TG
    ''' <summary>
    ''' The values mirror the codes HoleLayerMode uses, so CType(HoleLayerMode, TGLayerMode) maps 0
    ''' to WithInn and 1 to Independent. HoleLayerMode itself stays a plain Integer, so it can also
    ''' hold numbers outside this enum.
    ''' </summary>
    Public Enum TGLayerMode
        WithInn = 0
        Independent = 1
    End Enum
    Public Property brun As Boolean
    Public Property Unit As Integer
    ''' <summary>
    ''' DistPanel, HoleSize, CreateSide and Formula are stored exactly as assigned. CreateSide and
    ''' Formula are integer codes with no range check here.
    ''' </summary>
    Public Property DistPanel As Double
    Public Property HoleSize As Double
    Public Property CreateSide As Integer
    Public Property HoleLayerMode As Integer '0-With Inn layer 1-Independent
    Public Property Formula As Integer
    ''' <summary>
    ''' As the Default property it can be read or written as obj(i) without naming it. Each index
    ''' maps straight onto one slot of _btg, so setting index 4 changes only that slot and leaves
    ''' indices 0 to 3 as they were.
    ''' </summary>
    Default Public Property TGPointCreation(ByVal iindex As Integer) As Boolean
        '0 TL
        '1 TR
        '2 BL
        '3 BR
        '4 ALL
        Get
            Return _btg(iindex)
        End Get
        Set(ByVal value As Boolean)
            _btg(iindex) = value
        End Set
    End Property
    ''' <summary>
    ''' Declared with upper bound 4, this gives five slots, 0 to 4, all starting False. An index of
    ''' 5 or more, or below 0, throws IndexOutOfRangeException.
    ''' </summary>
    Private _btg(4) As Boolean
    ''' <summary>
    ''' This is not the Default property, so it must be called by name, as TGPointShape(i). Unlike
    ''' the Boolean flags, its slots start as Nothing until they are assigned.
    ''' </summary>
    Public Property TGPointShape(ByVal iindex As Integer) As String
        '0 TL
        '1 TR
        '2 BL
        '3 BR
        '4 ALL
        Get
            Return _stgshape(iindex)
        End Get
        Set(ByVal value As String)
            _stgshape(iindex) = value
        End Set
    End Property
    ''' <summary>
    ''' Five slots are indexed the same way as _btg, so a flag and a shape at the same index refer
    ''' to the same entry of the position list above.
    ''' </summary>
    Private _stgshape(4) As String

End Class

Public Class Struct_DialogValue_Mao
    ''' <summary>
    ''' Each property here reads and writes a private field declared after the properties. A getter
    ''' and setter pointed at different fields would still compile, so keep each pair on the same
    ''' field when editing.
    ''' </summary>
    Public Property bRun As Boolean
        Get
            Return vvbrun
        End Get
        Set(value As Boolean)
            vvbrun = value
        End Set
    End Property
    Private vvbrun As Boolean

    Public Property Unit As Integer
        Get
            Return vvunit
        End Get
        Set(value As Integer)
            vvunit = value
        End Set
    End Property
    ''' <summary>
    ''' CountX and CountY are stored as given, and zero or negative counts are not rejected here.
    ''' The same holds for the distances and HoleSize below.
    ''' </summary>
    Public Property CountX As Integer
        Get
            Return vvCountX
        End Get
        Set(value As Integer)
            vvCountX = value
        End Set
    End Property
    Public Property CountY As Integer
        Get
            Return vvCountY
        End Get
        Set(value As Integer)
            vvCountY = value
        End Set
    End Property
    Public Property HoleSize As Double
        Get
            Return vvholesize
        End Get
        Set(value As Double)
            vvholesize = value
        End Set
    End Property
    Public Property DistX As Double
        Get
            Return vvDistX
        End Get
        Set(value As Double)
            vvDistX = value
        End Set
    End Property
    Public Property DistY As Double
        Get
            Return vvDistY
        End Get
        Set(value As Double)
            vvDistY = value
        End Set
    End Property
    Public Property DistMode As Integer
        Get
            Return vvDistMode
        End Get
        Set(value As Integer)
            vvDistMode = value
        End Set
    End Property
    ''' <summary>
    ''' Until assigned, CapName is Nothing rather than an empty string, so callers that use it as
    ''' text should allow for that.
    ''' </summary>
    Public Property CapName As String
        Get
            Return vvCapName
        End Get
        Set(value As String)
            vvCapName = value
        End Set
    End Property

    Private vvunit As Integer
    Private vvCountX As Integer
    Private vvCountY As Integer
    Private vvDistMode As Integer
    Private vvholesize As Double
    Private vvDistX As Double
    Private vvDistY As Double
    Private vvCapName As String
End Class
Public Class Struct_DialogValue_JobNo
    ''' <summary>
    ''' Every property in this class is a direct pass-through to a private field. The indexed ones
    ''' at the end share one six-slot position layout.
    ''' </summary>
    Public Property Unit As Integer
        Get
            Return vvunit
        End Get
        Set(value As Integer)
            vvunit = value
        End Set
    End Property
    Public Property SlitMode As Integer
        Get
            Return vvslitmode
        End Get
        Set(value As Integer)
            vvslitmode = value
        End Set
    End Property
    Public Property FontHeight As Double
        Get
            Return vvfontheight
        End Get
        Set(value As Double)
            vvfontheight = value
        End Set
    End Property
    Public Property FontType As Integer
        Get
            Return vvfonttype
        End Get
        Set(value As Integer)
            vvfonttype = value
        End Set
    End Property
    ''' <summary>
    ''' Each optional text item pairs a check flag with its text. The text is kept whatever the flag
    ''' holds, so clearing chkOname does not discard TxtOname, and the date and other-text pairs
    ''' work the same way.
    ''' </summary>
    Public Property chkOname As Boolean
        Get
            Return vvchkoname
        End Get
        Set(value As Boolean)
            vvchkoname = value
        End Set
    End Property
    Public Property TxtOname As String
        Get
            Return vvoname
        End Get
        Set(value As String)
            vvoname = value
        End Set
    End Property
    Public Property chkDate As Boolean
        Get
            Return vvchkdate
        End Get
        Set(value As Boolean)
            vvchkdate = value
        End Set
    End Property
    Public Property TxtDate As String
        Get
            Return vvdate
        End Get
        Set(value As String)
            vvdate = value
        End Set
    End Property
    Public Property chkLayerNo As Boolean
        Get
            Return vvchklayerno
        End Get
        Set(value As Boolean)
            vvchklayerno = value
        End Set
    End Property
    Public Property chkOther As Boolean
        Get
            Return vvchkother
        End Get
        Set(value As Boolean)
            vvchkother = value
        End Set
    End Property
    Public Property TxtOther As String
        Get
            Return vvother
        End Get
        Set(value As String)
            vvother = value
        End Set
    End Property
    Public Property chkMarkSide As Boolean
        Get
            Return vvchkmarkside
        End Get
        Set(value As Boolean)
            vvchkmarkside = value
        End Set
    End Property
    ''' <summary>
    ''' As the Default property it lets obj(i) read or write a position flag. Valid indices are 0 to
    ''' 5, the bounds of vvchkloc, and each flag is independent, so setting one leaves the rest
    ''' unchanged.
    ''' </summary>
    Default Public Property chkPos(ByVal iindex As Integer) As Boolean
        '0 TL top
        '1 TR top
        '2 BL top
        '3 BR top
        '4 TL bot
        '5 TR bot
        Get
            Return vvchkloc(iindex)
        End Get
        Set(ByVal value As Boolean)
            vvchkloc(iindex) = value
        End Set
    End Property
    Private vvunit As Integer
    Private vvslitmode As Integer
    Private vvfonttype As Integer
    ''' <summary>
    ''' vvmirrormode and vvlayerside have upper bound 5 like vvchkloc, which gives six slots each.
    ''' One index therefore picks the same position in chkPos, DropMirror and DropLayerSide.
    ''' </summary>
    Private vvmirrormode(5) As Integer
    Private vvlayerside(5) As Integer
    Private vvdateformat As Integer
    Private vvchkoname As Boolean
    Private vvchkdate As Boolean
    Private vvchklayerno As Boolean
    Private vvchkother As Boolean
    Private vvchkmarkside As Boolean
    Private vvchkloc(5) As Boolean
    Private vvoname As String
    Private vvother As String
    Private vvdate As String
    Private vvfontheight As Double

    ''' <summary>
    ''' This named indexed property covers vvmirrormode. Every slot starts at 0 and holds any
    ''' Integer code, with no check on its value.
    ''' </summary>
    Public Property DropMirror(ByVal iindex As Integer) As Integer
        '0 TL top
        '1 TR top
        '2 BL top
        '3 BR top
        '4 TL bot
        '5 TR bot
        Get
            Return vvmirrormode(iindex)
        End Get
        Set(ByVal value As Integer)
            vvmirrormode(iindex) = value
        End Set
    End Property
    ''' <summary>
    ''' This one is indexed like DropMirror but backed by vvlayerside, so a position's mirror and
    ''' side values are set separately.
    ''' </summary>
    Public Property DropLayerSide(ByVal iindex As Integer) As Integer
        '0 TL top
        '1 TR top
        '2 BL top
        '3 BR top
        '4 TL bot
        '5 TR bot
        Get
            Return vvlayerside(iindex)
        End Get
        Set(ByVal value As Integer)
            vvlayerside(iindex) = value
        End Set
    End Property
    ''' <summary>
    ''' DateFormat is a code stored apart from TxtDate, and nothing here reformats TxtDate when the
    ''' code changes.
    ''' </summary>
    Public Property DateFormat As Integer
        Get
            Return vvdateformat
        End Get
        Set(value As Integer)
            vvdateformat = value
        End Set
    End Property

End Class
Public Class Struct_DialogValue_PhenSi
    Public Property Unit As Integer
    ''' <summary>
    ''' Unit and the two run flags are auto-implemented, while HoleSize and Dist2Panel use explicit
    ''' fields; both kinds store and return the value unchanged. The two run flags are independent,
    ''' so either, both or neither may be set.
    ''' </summary>
    Public Property bRunUpdDown As Boolean
    Public Property bRunLeftRight As Boolean
    Public Property HoleSize As Double
        Get
            Return vvholesize
        End Get
        Set(value As Double)
            vvholesize = value
        End Set
    End Property
    Public Property Dist2Panel As Double
        Get
            Return vvDistPanel
        End Get
        Set(value As Double)
            vvDistPanel = value
        End Set
    End Property
    Private vvholesize As Double
    Private vvDistPanel As Double
End Class

Public Class Struct_DialogValue_CheckBreakHole
    Public Property LocPos As Integer
End Class

Public Class Struct_DialogValue_LC
    Public Property Unit As Integer
        Get
            Return vvunit
        End Get
        Set(value As Integer)
            vvunit = value
        End Set
    End Property
    ''' <summary>
    ''' DistX, DistY and Length are stored exactly as assigned, with no unit conversion when Unit
    ''' changes. Callers must therefore keep the numbers in the unit Unit names.
    ''' </summary>
    Public Property DistX As Double
        Get
            Return vvdistX
        End Get
        Set(value As Double)
            vvdistX = value
        End Set
    End Property
    Public Property DistY As Double
        Get
            Return vvdistY
        End Get
        Set(value As Double)
            vvdistY = value
        End Set
    End Property
    Public Property Length As Double
        Get
            Return vvleng
        End Get
        Set(value As Double)
            vvleng = value
        End Set
    End Property
    ''' <summary>
    ''' There are six independent layer flags. Nothing requires at least one of them to be set, so
    ''' all may be False.
    ''' </summary>
    Public Property ChkMap As Boolean
        Get
            Return vvmap
        End Get
        Set(value As Boolean)
            vvmap = value
        End Set
    End Property
    Public Property ChkInn As Boolean
        Get
            Return vvinn
        End Get
        Set(value As Boolean)
            vvinn = value
        End Set
    End Property
    Public Property ChkOut As Boolean
        Get
            Return vvout
        End Get
        Set(value As Boolean)
            vvout = value
        End Set
    End Property
    Public Property ChkMask As Boolean
        Get
            Return vvmask
        End Get
        Set(value As Boolean)
            vvmask = value
        End Set
    End Property
    Public Property ChkSilk As Boolean
        Get
            Return vvsilk
        End Get
        Set(value As Boolean)
            vvsilk = value
        End Set
    End Property
    Public Property ChkSai As Boolean
        Get
            Return vvsai
        End Get
        Set(value As Boolean)
            vvsai = value
        End Set
    End Property
    Private vvunit As Integer
    Private vvdistX As Double
    Private vvdistY As Double
    Private vvleng As Double

    Private vvmap As Boolean
    Private vvmask As Boolean
    Private vvinn As Boolean
    Private vvout As Boolean
    Private vvsilk As Boolean
    Private vvsai As Boolean


End Class

Public Class Struct_DialogValue_SameLocDonut
    Public Property Unit As Integer
        Get
            Return vvunit
        End Get
        Set(value As Integer)
            vvunit = value
        End Set
    End Property
    ''' <summary>
    ''' ChkInn and ChkOut are independent flags. DonutSize, DonutThick and DonutDist are kept as
    ''' given, and no relation between size and thickness is enforced.
    ''' </summary>
    Public Property ChkInn As Boolean
        Get
            Return vvinn
        End Get
        Set(value As Boolean)
            vvinn = value
        End Set
    End Property
    Public Property ChkOut As Boolean
        Get
            Return vvout
        End Get
        Set(value As Boolean)
            vvout = value
        End Set
    End Property
    Public Property DonutSize As Double
        Get
            Return vvsize
        End Get
        Set(value As Double)
            vvsize = value
        End Set
    End Property
    Public Property DonutThick As Double
        Get
            Return vvthick
        End Get
        Set(value As Double)
            vvthick = value
        End Set
    End Property
    Public Property DonutDist As Double
        Get
            Return vvdist
        End Get
        Set(value As Double)
            vvdist = value
        End Set
    End Property
    Private vvunit As Integer
    Private vvinn As Boolean
    Private vvout As Boolean
    Private vvmask As Boolean
    Private vvsize As Double
    Private vvthick As Double
    Private vvdist As Double
End Class

Public Class Struct_DialogValue_IB
    Public Property Unit As Integer
        Get
            Return vvunit
        End Get
        Set(value As Integer)
            vvunit = value
        End Set
    End Property
    ''' <summary>
    ''' Side and Count are plain integers with no range check; a count of zero or less is stored
    ''' like any other.
    ''' </summary>
    Public Property Side As Integer
        Get
            Return vvside
        End Get
        Set(value As Integer)
            vvside = value
        End Set
    End Property
    Public Property Count As Integer
        Get
            Return vvcount
        End Get
        Set(value As Integer)
            vvcount = value
        End Set
    End Property
    Public Property Size As Double
        Get
            Return vvsize
        End Get
        Set(value As Double)
            vvsize = value
        End Set
    End Property
    Private vvunit As Integer

    Private vvside As Integer
    Private vvcount As Integer
    Private vvsize As Double
End Class

''' <summary>
''' creaiteur structure general properties
''' </summary>
''' <remarks></remarks>
Public Class Struct_ManualItemsProperties

    ''' <summary>
    ''' Side, the location ratios and the location unit live here so that every derived manual-item
    ''' class inherits them, and each subclass adds only its own values.
    ''' </summary>
    Private vvside As Integer
    Private vvlocunit As Integer
    Private vvdx As Double
    Private vvdy As Double
    Public Property Side As Integer
        Get
            Return vvside
        End Get
        Set(value As Integer)
            vvside = value
        End Set
    End Property
    ''' <summary>
    ''' LocRatioX and LocRatioY are stored as given, and nothing here limits them to any interval.
    ''' </summary>
    Public Property LocRatioX As Double
        Get
            Return vvdx
        End Get
        Set(value As Double)
            vvdx = value
        End Set
    End Property
    Public Property LocRatioY As Double
        Get
            Return vvdy
        End Get
        Set(value As Double)
            vvdy = value
        End Set
    End Property
    ''' <summary>
    ''' LocUnit is a separate field from unit fields in derived classes such as CUnit, holeUnit and
    ''' fontUnit, so the location and the item's own size can hold different unit codes.
    ''' </summary>
    Public Property LocUnit As Integer
        Get
            Return vvlocunit
        End Get
        Set(value As Integer)
            vvlocunit = value
        End Set
    End Property
End Class


Public Class Struct_DialogValue_LineGapWidth
    Inherits Struct_ManualItemsProperties

    ''' <summary>
    ''' The inner and outer sides each keep two flags, for line width and ring, and three numbers:
    ''' line width, gap and ring. Flags and numbers are stored independently, so a number keeps its
    ''' value when its flag is cleared. There is no flag for gap.
    ''' </summary>
    Private vvchklw_inn As Boolean
    Private vvchkring_inn As Boolean
    Private vvchklw_out As Boolean
    Private vvchkring_out As Boolean
    Private vvlw_inn As Double
    Private vvgap_inn As Double
    Private vvring_inn As Double
    Private vvlw_out As Double
    Private vvgap_out As Double
    Private vvring_out As Double

    Public Property ChkLW_Inn As Boolean
        Get
            Return vvchklw_inn
        End Get
        Set(value As Boolean)
            vvchklw_inn = value
        End Set
    End Property
    Public Property ChkRing_Inn As Boolean
        Get
            Return vvchkring_inn
        End Get
        Set(value As Boolean)
            vvchkring_inn = value
        End Set
    End Property
    ''' <summary>
    ''' These values are not checked against each other, so a gap larger than the line width or ring
    ''' is accepted.
    ''' </summary>
    Public Property LW_inn As Double
        Get
            Return vvlw_inn
        End Get
        Set(value As Double)
            vvlw_inn = value
        End Set
    End Property
    Public Property Gap_inn As Double
        Get
            Return vvgap_inn
        End Get
        Set(value As Double)
            vvgap_inn = value
        End Set
    End Property
    Public Property Ring_inn As Double
        Get
            Return vvring_inn
        End Get
        Set(value As Double)
            vvring_inn = value
        End Set
    End Property
    Public Property ChkLW_out As Boolean
        Get
            Return vvchklw_out
        End Get
        Set(value As Boolean)
            vvchklw_out = value
        End Set
    End Property
    Public Property ChkRing_out As Boolean
        Get
            Return vvchkring_out
        End Get
        Set(value As Boolean)
            vvchkring_out = value
        End Set
    End Property
    Public Property LW_out As Double
        Get
            Return vvlw_out
        End Get
        Set(value As Double)
            vvlw_out = value
        End Set
    End Property
    Public Property Gap_out As Double
        Get
            Return vvgap_out
        End Get
        Set(value As Double)
            vvgap_out = value
        End Set
    End Property
    Public Property Ring_out As Double
        Get
            Return vvring_out
        End Get
        Set(value As Double)
            vvring_out = value
        End Set
    End Property
End Class

Public Class Struct_DialogValue_LayerRatio
    Inherits Struct_ManualItemsProperties

    Private vvchkmap As Boolean
    Private vvchkinn As Boolean
    Private vvchkout As Boolean
    Private vvchkmask As Boolean
    Private vvchksilk As Boolean
    Private vvchksai As Boolean
    ''' <summary>
    ''' The twelve coordinate fields are String while their properties are Double. Each set converts
    ''' the number to text and each get parses that text back, both using the current culture, which
    ''' only compiles with Option Strict Off.
    ''' </summary>
    Private vvmapx As String
    Private vvmapy As String
    Private vvinnx As String
    Private vvinny As String
    Private vvoutx As String
    Private vvouty As String
    Private vvmaskx As String
    Private vvmasky As String
    Private vvsilkx As String
    Private vvsilky As String
    Private vvsaix As String
    Private vvsaiy As String

    Public Property ChkMap As Boolean
        Get
            Return vvchkmap
        End Get
        Set(value As Boolean)
            vvchkmap = value
        End Set
    End Property
    Public Property ChkInn As Boolean
        Get
            Return vvchkinn
        End Get
        Set(value As Boolean)
            vvchkinn = value
        End Set
    End Property
    Public Property ChkOut As Boolean
        Get
            Return vvchkout
        End Get
        Set(value As Boolean)
            vvchkout = value
        End Set
    End Property
    Public Property ChkMask As Boolean
        Get
            Return vvchkmask
        End Get
        Set(value As Boolean)
            vvchkmask = value
        End Set
    End Property
    Public Property ChkSilk As Boolean
        Get
            Return vvchksilk
        End Get
        Set(value As Boolean)
            vvchksilk = value
        End Set
    End Property
    Public Property ChkSai As Boolean
        Get
            Return vvchksai
        End Get
        Set(value As Boolean)
            vvchksai = value
        End Set
    End Property

    ''' <summary>
    ''' For example, setting MapX = 1.5 stores the text form of 1.5 in vvmapx, and reading MapX
    ''' converts that text back into a Double each time it is read.
    ''' </summary>
    Public Property MapX As Double
        Get
            Return vvmapx
        End Get
        Set(value As Double)
            vvmapx = value
        End Set
    End Property
    Public Property MapY As Double
        Get
            Return vvmapy
        End Get
        Set(value As Double)
            vvmapy = value
        End Set
    End Property
    Public Property InnX As Double
        Get
            Return vvinnx
        End Get
        Set(value As Double)
            vvinnx = value
        End Set
    End Property
    Public Property InnY As Double
        Get
            Return vvinny
        End Get
        Set(value As Double)
            vvinny = value
        End Set
    End Property
    Public Property OutX As Double
        Get
            Return vvoutx
        End Get
        Set(value As Double)
            vvoutx = value
        End Set
    End Property
    Public Property OutY As Double
        Get
            Return vvouty
        End Get
        Set(value As Double)
            vvouty = value
        End Set
    End Property
    Public Property MaskX As Double
        Get
            Return vvmaskx
        End Get
        Set(value As Double)
            vvmaskx = value
        End Set
    End Property
    Public Property MaskY As Double
        Get
            Return vvmasky
        End Get
        Set(value As Double)
            vvmasky = value
        End Set
    End Property
    Public Property SilkX As Double
        Get
            Return vvsilkx
        End Get
        Set(value As Double)
            vvsilkx = value
        End Set
    End Property
    Public Property SilkY As Double
        Get
            Return vvsilky
        End Get
        Set(value As Double)
            vvsilky = value
        End Set
    End Property
    Public Property SaiX As Double
        Get
            Return vvsaix
        End Get
        Set(value As Double)
            vvsaix = value
        End Set
    End Property
    Public Property SaiY As Double
        Get
            Return vvsaiy
        End Get
        Set(value As Double)
            vvsaiy = value
        End Set
    End Property
End Class

Public Class Struct_DialogValue_CuArea
    Inherits Struct_ManualItemsProperties
    Private vvcunit As Integer
    Private vvtop As Double
    Private vvbot As Double
    ''' <summary>
    ''' CUnit is a unit code held apart from the inherited LocUnit. TopValue and BotValue are stored
    ''' exactly as assigned.
    ''' </summary>
    Public Property CUnit As Integer
        Get
            Return vvcunit
        End Get
        Set(value As Integer)
            vvcunit = value
        End Set
    End Property
    Public Property TopValue As Double
        Get
            Return vvtop
        End Get
        Set(value As Double)
            vvtop = value
        End Set
    End Property
    Public Property BotValue As Double
        Get
            Return vvbot
        End Get
        Set(value As Double)
            vvbot = value
        End Set
    End Property
End Class

Public Class Struct_DialogValue_Font2
    Inherits Struct_ManualItemsProperties

    Private vvftype As Integer
    Private vvchkmap As Boolean
    Private vvchkinn As Boolean
    Private vvchkout As Boolean
    Private vvchkmask As Boolean
    Private vvchksilk As Boolean
    Private vvchksai As Boolean
    Private vvheight As Double
    Private vvmap As String
    Private vvout As String
    Private vvmask As String
    Private vvsilk As String
    Private vvsai As String
    ''' <summary>
    ''' Unlike the other layer values, the inner value is a list of strings. It starts as Nothing,
    ''' so callers must assign a list before adding to it.
    ''' </summary>
    Private vvinn As List(Of String)

    Public Property fontHeight As Double
        Get
            Return vvheight
        End Get
        Set(value As Double)
            vvheight = value
        End Set
    End Property


    Public Property fontType As Integer
        Get
            Return vvftype
        End Get
        Set(value As Integer)
            vvftype = value
        End Set
    End Property

    Public Property ChkMap As Boolean
        Get
            Return vvchkmap
        End Get
        Set(value As Boolean)
            vvchkmap = value
        End Set
    End Property
    Public Property ChkInn As Boolean
        Get
            Return vvchkinn
        End Get
        Set(value As Boolean)
            vvchkinn = value
        End Set
    End Property
    Public Property ChkOut As Boolean
        Get
            Return vvchkout
        End Get
        Set(value As Boolean)
            vvchkout = value
        End Set
    End Property
    Public Property ChkMask As Boolean
        Get
            Return vvchkmask
        End Get
        Set(value As Boolean)
            vvchkmask = value
        End Set
    End Property
    Public Property ChkSilk As Boolean
        Get
            Return vvchksilk
        End Get
        Set(value As Boolean)
            vvchksilk = value
        End Set
    End Property
    Public Property ChkSai As Boolean
        Get
            Return vvchksai
        End Get
        Set(value As Boolean)
            vvchksai = value
        End Set
    End Property

    Public Property MapValue As String
        Get
            Return vvmap
        End Get
        Set(value As String)
            vvmap = value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the stored list itself, not a copy, so items added or removed through it
    ''' change this object's value directly.
    ''' </summary>
    Public Property InnValue As List(Of String)
        Get
            Return vvinn
        End Get
        Set(value As List(Of String))
            vvinn = value
        End Set
    End Property
    Public Property OutValue As String
        Get
            Return vvout
        End Get
        Set(value As String)
            vvout = value
        End Set
    End Property
    Public Property MaskValue As String
        Get
            Return vvmask
        End Get
        Set(value As String)
            vvmask = value
        End Set
    End Property
    Public Property SilkValue As String
        Get
            Return vvsilk
        End Get
        Set(value As String)
            vvsilk = value
        End Set
    End Property
    Public Property SaiValue As String
        Get
            Return vvsai
        End Get
        Set(value As String)
            vvsai = value
        End Set
    End Property
End Class

Public Class Struct_DialogValue_LayerNo
    Inherits Struct_ManualItemsProperties
    Private vvheight As Double
    ''' <summary>
    ''' This single declaration holds both flags: vvruninn backs ChkInn and vvrunout backs ChkOut.
    ''' </summary>
    Private vvruninn, vvrunout As Boolean

    Public Property fontHeight As Double
        Get
            Return vvheight
        End Get
        Set(value As Double)
            vvheight = value
        End Set
    End Property

    Public Property ChkInn As Boolean
        Get
            Return vvruninn
        End Get
        Set(value As Boolean)
            vvruninn = value
        End Set
    End Property
    Public Property ChkOut As Boolean
        Get
            Return vvrunout
        End Get
        Set(value As Boolean)
            vvrunout = value
        End Set
    End Property
End Class

Public Class Struct_DialogValue_CutHole
    Inherits Struct_ManualItemsProperties
    Private vvholeunit As Integer
    Private vvholesize As Double
    ''' <summary>
    ''' holeSize is stored as given with no range check. holeUnit is kept apart from the inherited
    ''' LocUnit.
    ''' </summary>
    Public Property holeSize As Double
        Get
            Return vvholesize
        End Get
        Set(value As Double)
            vvholesize = value
        End Set
    End Property

    Public Property holeUnit As Integer
        Get
            Return vvholeunit
        End Get
        Set(value As Integer)
            vvholeunit = value
        End Set
    End Property
End Class

Public Class Struct_DialogValue_Process
    Inherits Struct_ManualItemsProperties

    Private vvfunit As Integer
    Private vvfhigh As Double
    Private vvname As String
    Private vvchkmap As Boolean
    Private vvchkinn As Boolean
    Private vvchkout As Boolean
    Private vvchkmask As Boolean
    Private vvchksilk As Boolean
    Private vvchksai As Boolean

    Public Property fontHeight As Double
        Get
            Return vvfhigh
        End Get
        Set(value As Double)
            vvfhigh = value
        End Set
    End Property
    Public Property fontUnit As Integer
        Get
            Return vvfunit
        End Get
        Set(value As Integer)
            vvfunit = value
        End Set
    End Property
    ''' <summary>
    ''' ProcessName starts as Nothing until assigned. The six layer flags below are independent of
    ''' it and of each other.
    ''' </summary>
    Public Property ProcessName As String
        Get
            Return vvname
        End Get
        Set(value As String)
            vvname = value
        End Set
    End Property

    Public Property ChkMap As Boolean
        Get
            Return vvchkmap
        End Get
        Set(value As Boolean)
            vvchkmap = value
        End Set
    End Property
    Public Property ChkInn As Boolean
        Get
            Return vvchkinn
        End Get
        Set(value As Boolean)
            vvchkinn = value
        End Set
    End Property
    Public Property ChkOut As Boolean
        Get
            Return vvchkout
        End Get
        Set(value As Boolean)
            vvchkout = value
        End Set
    End Property
    Public Property ChkMask As Boolean
        Get
            Return vvchkmask
        End Get
        Set(value As Boolean)
            vvchkmask = value
        End Set
    End Property
    Public Property ChkSilk As Boolean
        Get
            Return vvchksilk
        End Get
        Set(value As Boolean)
            vvchksilk = value
        End Set
    End Property
    Public Property ChkSai As Boolean
        Get
            Return vvchksai
        End Get
        Set(value As Boolean)
            vvchksai = value
        End Set
    End Property
End Class

Public Class Struct_DialogValue_CheckLine
    Inherits Struct_ManualItemsProperties

    Private vvshape As String
    Private vvchkinn As Boolean
    Private vvchkout As Boolean

    ''' <summary>
    ''' Shape accepts any string, and nothing here checks it against a known list of shapes.
    ''' </summary>
    Public Property Shape As String
        Get
            Return vvshape
        End Get
        Set(value As String)
            vvshape = value
        End Set
    End Property

    Public Property ChkInn As Boolean
        Get
            Return vvchkinn
        End Get
        Set(value As Boolean)
            vvchkinn = value
        End Set
    End Property
    Public Property ChkOut As Boolean
        Get
            Return vvchkout
        End Get
        Set(value As Boolean)
            vvchkout = value
        End Set
    End Property
End Class
Public Class Struct_DialogValue_MaskColor
    Inherits Struct_ManualItemsProperties

    Private vvmtcolor As String
    Private vvmbcolor As String
    ''' <summary>
    ''' Top and bottom colours are kept as free text with no format check, and setting one leaves
    ''' the other unchanged.
    ''' </summary>
    Public Property TopColor As String
        Get
            Return vvmtcolor
        End Get
        Set(value As String)
            vvmtcolor = value
        End Set
    End Property
    Public Property BotColor As String
        Get
            Return vvmbcolor
        End Get
        Set(value As String)
            vvmbcolor = value
        End Set
    End Property
End Class
Public Class Struct_DIalogValue_SIlkColor
    Inherits Struct_ManualItemsProperties

    Private vvcolor As String
    ''' <summary>
    ''' A single colour string is stored as given, Nothing until assigned.
    ''' </summary>
    Public Property Color As String
        Get
            Return vvcolor
        End Get
        Set(value As String)
            vvcolor = value
        End Set
    End Property
End Class
Public Class Struct_DialogValue_CustomPad
    Inherits Struct_ManualItemsProperties
    Private vvpath As String
    Private vvfname As String
    Private vvchkmap As Boolean
    Private vvchkinn As Boolean
    Private vvchkout As Boolean
    Private vvchkmask As Boolean
    Private vvchksilk As Boolean
    Private vvchksai As Boolean


    ''' <summary>
    ''' Path and CapName are held as separate strings. Nothing here joins them or checks that the
    ''' path exists.
    ''' </summary>
    Public Property Path As String
        Get
            Return vvpath
        End Get
        Set(value As String)
            vvpath = value
        End Set
    End Property
    Public Property CapName As String
        Get
            Return vvfname
        End Get
        Set(value As String)
            vvfname = value
        End Set
    End Property

    ''' <summary>
    ''' The six layer flags are independent, and any combination, including none, is stored.
    ''' </summary>
    Public Property ChkMap As Boolean
        Get
            Return vvchkmap
        End Get
        Set(value As Boolean)
            vvchkmap = value
        End Set
    End Property
    Public Property ChkInn As Boolean
        Get
            Return vvchkinn
        End Get
        Set(value As Boolean)
            vvchkinn = value
        End Set
    End Property
    Public Property ChkOut As Boolean
        Get
            Return vvchkout
        End Get
        Set(value As Boolean)
            vvchkout = value
        End Set
    End Property
    Public Property ChkMask As Boolean
        Get
            Return vvchkmask
        End Get
        Set(value As Boolean)
            vvchkmask = value
        End Set
    End Property
    Public Property ChkSilk As Boolean
        Get
            Return vvchksilk
        End Get
        Set(value As Boolean)
            vvchksilk = value
        End Set
    End Property
    Public Property ChkSai As Boolean
        Get
            Return vvchksai
        End Get
        Set(value As Boolean)
            vvchksai = value
        End Set
    End Property
End Class
