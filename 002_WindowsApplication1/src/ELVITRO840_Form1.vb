' Holds a form's state as public fixed-size arrays of measured quantities, analog output settings
' and unit scaling values, which other code reads and fills directly because no member here writes
' to them. The constructor runs InitializeComponent, and Dispose releases the component container
' before the base form's own cleanup.
Imports System.ComponentModel

Partial Public Class ELVITRO840_Form1
    Inherits Form
    Private components As IContainer

    ''' <summary>
    ''' A VB array size is its upper bound, so New Single(4) gives five elements, indices 0 to 4.
    ''' Phase_Angle and Voltage_Phase_Angle below have four.
    ''' </summary>
    Public VRMS_Phase As Single() = New Single(4) {}

    Public VRMS_Phase_H1 As Single() = New Single(4) {}

    Public VRMS_Line As Single() = New Single(4) {}

    Public VRMS_Line_H1 As Single() = New Single(4) {}
    Public IRMS_Phase As Single() = New Single(4) {}

    Public IRMS_Phase_H1 As Single() = New Single(4) {}

    Public Power_P As Single() = New Single(4) {}

    Public Power_P_H1 As Single() = New Single(4) {}

    Public Power_Q As Single() = New Single(4) {}

    Public Power_S As Single() = New Single(4) {}

    Public Power_Factor As Single() = New Single(4) {}

    Public Phase_Angle As Single() = New Single(3) {}

    Public Voltage_Phase_Angle As Single() = New Single(3) {}

    Public THD_VRMS_Phase As Single() = New Single(4) {}

    Public THD_VRMS_Line As Single() = New Single(4) {}

    Public THD_IRMS_Phase As Single() = New Single(4) {}

    Public THD_P_Power As Single() = New Single(4) {}

    Public DPF As Single() = New Single(4) {}

    Public Analog_Output_direction As UShort() = New UShort(5) {}

    ''' <summary>
    ''' Bounds (4, 5) give 5 rows by 6 columns, so the second index matches the six-element analog
    ''' output arrays.
    ''' </summary>
    Public AO_Percentage As Single(,) = New Single(4, 5) {}

    Public Analog_Output_X As String(,) = New String(4, 5) {}

    Public Unit As String() = New String(4) {}
    Public Ratio As Single() = New Single(4) {}
    Public Analog_Output_Assign_Qty_W As UShort() = New UShort(5) {}

    Public Analog_Output_Type_W As UShort() = New UShort(5) {}

    ''' <summary>
    ''' Each _W array has the same shape as its _R partner, here 6 by 4, so entries line up index
    ''' for index.
    ''' </summary>
    Public Electrical_Parameter_X_Setting_W As Integer(,) = New Integer(5, 3) {}

    Public Analog_Output_Y_Setting_W As Integer(,) = New Integer(5, 3) {}

    Public Analog_Output_Assign_Qty_R As UShort() = New UShort(5) {}

    Public Electrical_Parameter_X_Setting_R As Integer(,) = New Integer(5, 3) {}

    Public Analog_Output_Y_Setting_R As Integer(,) = New Integer(5, 3) {}

    Public Analog_Output_Type_R As UShort() = New UShort(5) {}

    Public Analog_Output_Type_string_R As String() = New String(5) {}
    Public Analog_Output_ratio_R As Integer() = New Integer(5) {}
    Public Analog_Output_Unit_R As String() = New String(5) {}
    Public Electrical_Parameter_X_Nominal_W As Single() = New Single(5) {}
    Public Unit_W As String() = New String(5) {}
    Public Coefficient_unit_W As Single() = New Single(5) {}
    Public Coefficient_unit_R As Single() = New Single(5) {}
    Public Unit_ratio_W As Single() = New Single(5) {}
    ''' <summary>
    ''' These start at 1 so that multiplying by them leaves a value unchanged until they are set.
    ''' </summary>
    Public Current_Coefficient_unit As Single = 1

    Public Voltage_Coefficient_unit As Single = 1

    Public Power_Coefficient_unit As Single = 1

    ''' <summary>
    ''' Bounds (5, 4, 4) give 6 x 5 x 5 = 150 elements.
    ''' </summary>
    Public Energy As Single(,,) = New Single(5, 4, 4) {}

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is released only on explicit disposal, not during finalization, and
            ' only if it was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Base cleanup sits in Finally so it still runs if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
