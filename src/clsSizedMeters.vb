''' <summary>
''' A meter that fits the application ("MODEL_M22" in-line or "MODEL_M23" insertion) and the
''' sizing results shown for it, each with its unit and warning.
''' </summary>
Public Class clsSizedMeters

    ''' <summary>
    ''' The size and bore of one meter model.
    ''' </summary>
    Public Class clsMeterData
        ''' <summary>
        ''' Shown in the Size column of frmApplication's grid. For an insertion meter it is built
        ''' from the pipe there, for example "DN 50".
        ''' </summary>
        Public Property MeterSizeName As String = ""
        Public Property MeterInsideDiameter As Double = 0.0
        Public Property MeterInsideDiameterUnit As String = "in"
    End Class

    ''' <summary>
    ''' Either "MODEL_M22" or "MODEL_M23". frmApplication uses it to choose whether cMeterM22 or
    ''' cMeterM23 supplies the size, and it shows every type other than MODEL_M22 as Insertion.
    ''' </summary>
    Public Property MeterType As String
    Public Property cMeterM22 As New clsMeterData
    Public Property cMeterM23 As New clsMeterData
    ''' <summary>
    ''' ApplicationWarning fills the Usable Meter column. The eight warnings below are joined with
    ''' "; " into the Warnings column, and empty ones are left out.
    ''' </summary>
    Public Property ApplicationSuitability As Boolean = True
    Public Property ApplicationWarning As String = ""
    Public Property MeterMinimumFlow As Double = 0.0
    Public Property MeterMinimumFlowUnit As String = ""
    Public Property MeterMaximumFlow As Double = 0.0
    Public Property MeterMaximumFlowUnit As String = ""
    Public Property PressureDrop As Double = 0.0
    Public Property PressureDropUnits As String = ""
    Public Property MinimumReynolds As Double = 0.0
    Public Property MaximumReynolds As Double = 0.0
    Public Property MinimumVelocity As Double = 0.0
    Public Property MinimumVelocityUnit As String = ""
    Public Property NominalVelocity As Double = 0.0
    Public Property NominalVelocityUnit As String = ""
    Public Property MaximumVelocity As Double = 0.0
    Public Property MaximumVelocityUnit As String = ""
    Public Property MinFlowWarning As String = ""
    Public Property MaxFlowWarning As String = ""
    Public Property PressureDropWarning As String = ""
    Public Property MinReyWarning As String = ""
    Public Property MaxReyWarning As String = ""
    Public Property MinVelocityWarning As String = ""
    Public Property NomVelocityWarning As String = ""
    Public Property MaxVelocityWarning As String = ""

    ''' <summary>
    ''' There is no parameterless constructor, so a meter always starts with the type it is given.
    ''' </summary>
    Public Sub New(ByVal sMeterType As String)
        MeterType = sMeterType
    End Sub

End Class
