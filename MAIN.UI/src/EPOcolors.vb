''' <summary>
''' Shared palette. Every member is Shared, so one schema applies to the whole application.
''' </summary>
Public Class EPOcolors

    ''' <summary>
    ''' Only the background property reads this enum, and nothing in this class uses the numeric
    ''' values.
    ''' </summary>
    Public Enum enm
        active = 0
        unactive = 1
        active2 = 2
    End Enum

    ''' <summary>
    ''' Each value selects a branch in SetColorSchema by equality test, so the numbers matter only
    ''' for comparison and for the EPOBLUE default in pColorSchema.
    ''' </summary>
    Public Enum eColorSchema
        EPOBLUE = 0
        EPOGREEN = 1
        EPOGRAY = 2
        EPOBLACK = 3
    End Enum

    ''' <summary>
    ''' The colour fields stay Color.Empty until ColorSchema is assigned, even for the default
    ''' EPOBLUE. Assign it before creating controls that read these colours in their field
    ''' initializers.
    ''' </summary>
    Private Shared pColorSchema As eColorSchema = eColorSchema.EPOBLUE
    ''' <summary>
    ''' The getter only returns the stored value and never applies the palette, so reading
    ''' ColorSchema does not fill the colour fields; only the setter does.
    ''' </summary>
    Public Shared Property ColorSchema() As eColorSchema
        Get
            ColorSchema = pColorSchema
        End Get
        Set(ByVal Value As eColorSchema)
            ' Every assignment reapplies the palette, even when the value is unchanged.
            pColorSchema = Value
            SetColorSchema()
        End Set
    End Property


    ''' <summary>
    ''' A schema without a branch here, such as EPOGREEN, leaves every colour as the previous schema
    ''' set it, or empty if none was set.
    ''' </summary>
    Private Shared Sub SetColorSchema()
        ' In this schema the control shades step darker from 203,219,234 to Dark 178,194,209 to
        ' DarkPlus 163,179,194, that is 25 and then 15 less on each channel. EPObutton draws its
        ' normal border with Dark and its released border with DarkPlus, so in this schema the
        ' released border is darker.
        If pColorSchema = eColorSchema.EPOBLUE Then
            _background = Color.FromArgb(255, 240, 158)
            _foreColorControls = Color.FromArgb(255, 153, 0)
            _backColorDeactivated = Color.FromArgb(200, 200, 200)
            _darkBlue = Color.FromArgb(31, 59, 124)
            _backColorControlsLightPlus = Color.FromArgb(223, 239, 254)
            _backColorControlsLight = Color.FromArgb(213, 229, 244)
            ' FromArgb with three components yields alpha 255, so _Transparent is an opaque grey
            ' in every schema.
            _Transparent = Color.FromArgb(222, 222, 222)
            _backColorControls = Color.FromArgb(203, 219, 234)
            ' backColorControls2 equals backColorControls in each schema.
            _backColorControls2 = Color.FromArgb(203, 219, 234)
            _backColorControlsDark = Color.FromArgb(178, 194, 209)
            _backColorControlsDarkPlus = Color.FromArgb(163, 179, 194)
            _colorERROR = Color.FromArgb(255, 0, 0)
            _colorALERT = Color.FromArgb(255, 100, 100)
            _backColorListBox = Color.FromArgb(163, 193, 228)
            _foreColor = Color.FromArgb(0, 0, 0)

        ElseIf pColorSchema = eColorSchema.EPOGRAY Then
            ' Here DarkPlus at 200 is lighter than Dark at 172, so EPObutton's released border
            ' comes out lighter than its normal one, unlike in EPOBLUE. darkBlue also equals
            ' backColorControls at 215.
            _background = Color.FromArgb(255, 240, 158)
            _foreColorControls = Color.FromArgb(255, 255, 255)
            _backColorDeactivated = Color.FromArgb(200, 200, 200)
            _darkBlue = Color.FromArgb(215, 215, 215)
            _backColorControlsLightPlus = Color.FromArgb(231, 255, 214)
            _backColorControlsLight = Color.FromArgb(233, 233, 233)
            _backColorControls = Color.FromArgb(215, 215, 215)
            _backColorControls2 = Color.FromArgb(215, 215, 215)
            _backColorControlsDark = Color.FromArgb(172, 172, 172)
            _backColorControlsDarkPlus = Color.FromArgb(200, 200, 200)
            _colorERROR = Color.FromArgb(200, 0, 0)
            _colorALERT = Color.FromArgb(255, 100, 100)
            _backColorListBox = Color.FromArgb(163, 228, 193)
            _Transparent = Color.FromArgb(222, 222, 222)
            _foreColor = Color.FromArgb(0, 0, 0)

        ElseIf pColorSchema = eColorSchema.EPOBLACK Then
            ' backColorDeactivated, backColorControls, backColorControls2 and backColorListBox are
            ' all black here. DarkPlus at 150 is again lighter than Dark at 100.
            _background = Color.FromArgb(255, 240, 158)
            _foreColorControls = Color.FromArgb(255, 255, 255)
            _backColorDeactivated = Color.FromArgb(0, 0, 0)
            _darkBlue = Color.FromArgb(0, 0, 255)
            _backColorControlsLightPlus = Color.FromArgb(100, 100, 100)
            _backColorControlsLight = Color.FromArgb(80, 80, 80)
            _backColorControls = Color.FromArgb(0, 0, 0)
            _backColorControls2 = Color.FromArgb(0, 0, 0)
            _backColorControlsDark = Color.FromArgb(100, 100, 100)
            _backColorControlsDarkPlus = Color.FromArgb(150, 150, 150)
            _colorERROR = Color.FromArgb(200, 0, 0)
            _colorALERT = Color.FromArgb(255, 100, 100)
            _backColorListBox = Color.FromArgb(0, 0, 0)
            _Transparent = Color.FromArgb(222, 222, 222)
            ' Only this schema uses a white foreground, which pairs with its black control
            ' backgrounds.
            _foreColor = Color.FromArgb(255, 255, 255)
        End If
    End Sub

    ''' <summary>
    ''' Backing fields for the palette. Each holds Color.Empty until a branch of SetColorSchema
    ''' assigns it, and each branch assigns all fifteen.
    ''' </summary>
    Private Shared _foreColorControls As Color
    Private Shared _foreColor As Color
    Private Shared _background As Color
    Private Shared _backColorDeactivated As Color
    Private Shared _darkBlue As Color
    Private Shared _backColorControlsLightPlus As Color
    Private Shared _backColorControlsLight As Color
    Private Shared _Transparent As Color
    Private Shared _backColorControls As Color
    Private Shared _backColorControls2 As Color
    Private Shared _backColorControlsDark As Color
    Private Shared _backColorControlsDarkPlus As Color
    Private Shared _colorERROR As Color
    Private Shared _colorALERT As Color
    Private Shared _backColorListBox As Color

    ''' <summary>
    ''' _background is 255,240,158 in all three schemas that have a branch, so active returns the
    ''' same colour whichever of them is applied. unactive ignores the schema entirely.
    ''' </summary>
    Public Shared ReadOnly Property background(ByVal e As enm) As Color
        Get
            ' Only active and unactive assign a result. active2 or any other value returns the
            ' default Color, which is Color.Empty.
            If e = enm.active Then
                ' Assigning to the property name sets the Get result. VB returns it when the block
                ' ends.
                background = _background

            ElseIf e = enm.unactive Then
                ' Fixed white, not taken from the palette, so it stays the same across schema
                ' changes.
                background = Color.White

            Else

            End If
        End Get
    End Property
    ''' <summary>
    ''' Each getter reads the shared field at call time, so callers that read it again after a
    ''' ColorSchema change see the new value. Copies kept in other objects' fields do not update.
    ''' </summary>
    Public Shared ReadOnly Property foreColorControls() As Color
        Get
            foreColorControls = _foreColorControls
        End Get
    End Property
    Public Shared ReadOnly Property backColorDeactivated() As Color
        Get
            backColorDeactivated = _backColorDeactivated
        End Get
    End Property

    Public Shared ReadOnly Property darkBlue() As Color
        Get
            darkBlue = _darkBlue
        End Get
    End Property

    Public Shared ReadOnly Property backColorControlsLightPlus() As Color
        Get
            backColorControlsLightPlus = _backColorControlsLightPlus
        End Get
    End Property

    Public Shared ReadOnly Property backColorControlsLight() As Color
        Get
            backColorControlsLight = _backColorControlsLight
        End Get
    End Property
    Public Shared ReadOnly Property Transparent() As Color
        Get
            Transparent = _Transparent
        End Get
    End Property
    ''' <summary>
    ''' EPObutton reads this into pColor when it is constructed and uses it as Label1's initial
    ''' BackColor, so it must be filled before such buttons are created.
    ''' </summary>
    Public Shared ReadOnly Property backColorControls() As Color
        Get
            backColorControls = _backColorControls
        End Get
    End Property

    Public Shared ReadOnly Property backColorControls2() As Color
        Get
            backColorControls2 = _backColorControls2
        End Get
    End Property
    ''' <summary>
    ''' EPObutton takes this as pColor2, the outline drawn at offset 0 under its main fill.
    ''' </summary>
    Public Shared ReadOnly Property backColorControlsDark() As Color
        Get
            backColorControlsDark = _backColorControlsDark
        End Get
    End Property
    ''' <summary>
    ''' EPObutton's OnMouseUp and DrawRectangle read this live, so unlike pColor2 they follow the
    ''' current schema.
    ''' </summary>
    Public Shared ReadOnly Property backColorControlsDarkPlus() As Color
        Get
            backColorControlsDarkPlus = _backColorControlsDarkPlus
        End Get
    End Property
    Public Shared ReadOnly Property colorERROR() As Color
        Get
            colorERROR = _colorERROR
        End Get
    End Property
    Public Shared ReadOnly Property colorALERT() As Color
        Get
            colorALERT = _colorALERT
        End Get
    End Property

    Public Shared ReadOnly Property backColorListBox() As Color
        Get
            backColorListBox = _backColorListBox
        End Get
    End Property

    ''' <summary>
    ''' EPObutton's constructor copies this into Label1.ForeColor. An empty value there leaves the
    ''' label with whatever an empty ForeColor gives.
    ''' </summary>
    Public Shared ReadOnly Property ForeColor() As Color
        Get
            ForeColor = _foreColor
        End Get
    End Property
End Class
