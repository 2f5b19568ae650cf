''' <summary>
''' The class body is empty, with no fields, methods or handlers.
''' </summary>
Public Class Time_Date_Tariff_Setting

End Class
