Partial Public Class ELVITRO840_Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every field here is declared WithEvents, so a method whose Handles clause names one is
    ''' hooked to that control whenever the field is assigned. Renaming a field means renaming it in
    ''' those Handles clauses too. Each field stays Nothing until a control is assigned, so reading
    ''' one before then throws a NullReferenceException.
    ''' </summary>
    Friend WithEvents Label508 As System.Windows.Forms.Label
    Friend WithEvents Label509 As System.Windows.Forms.Label
    Friend WithEvents ComboBox29 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox30 As System.Windows.Forms.ComboBox
    Friend WithEvents Label510 As System.Windows.Forms.Label
    Friend WithEvents Label511 As System.Windows.Forms.Label
    Friend WithEvents Label512 As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericEdit comes from National Instruments Measurement Studio, so this project needs a
    ''' reference to its Windows Forms assembly to compile.
    ''' </summary>
    Friend WithEvents NumericEdit19 As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents Label513 As System.Windows.Forms.Label
    Friend WithEvents Label514 As System.Windows.Forms.Label
    Friend WithEvents Label515 As System.Windows.Forms.Label
    Friend WithEvents Label516 As System.Windows.Forms.Label
    Friend WithEvents GroupBox46 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel9 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label517 As System.Windows.Forms.Label
    Friend WithEvents Label518 As System.Windows.Forms.Label
    Friend WithEvents Label519 As System.Windows.Forms.Label
    Friend WithEvents Label520 As System.Windows.Forms.Label
    Friend WithEvents Label521 As System.Windows.Forms.Label
    Friend WithEvents Label522 As System.Windows.Forms.Label
    Friend WithEvents Label523 As System.Windows.Forms.Label
    Friend WithEvents Label524 As System.Windows.Forms.Label
    Friend WithEvents Label525 As System.Windows.Forms.Label
    Friend WithEvents Label526 As System.Windows.Forms.Label
    Friend WithEvents Label527 As System.Windows.Forms.Label
    Friend WithEvents Label528 As System.Windows.Forms.Label
    Friend WithEvents Label529 As System.Windows.Forms.Label
    Friend WithEvents Label530 As System.Windows.Forms.Label
    Friend WithEvents Label531 As System.Windows.Forms.Label
    Friend WithEvents Label532 As System.Windows.Forms.Label
    Friend WithEvents Label533 As System.Windows.Forms.Label
    Friend WithEvents Label534 As System.Windows.Forms.Label
    ''' <summary>
    ''' These fields are Friend, so any code in the same assembly can read or change these sliders,
    ''' not only this form.
    ''' </summary>
    Friend WithEvents TrackBar9 As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBar10 As System.Windows.Forms.TrackBar
    Friend WithEvents Label535 As System.Windows.Forms.Label
    Friend WithEvents Label536 As System.Windows.Forms.Label
    Friend WithEvents GroupBox47 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel10 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label537 As System.Windows.Forms.Label
    Friend WithEvents Label538 As System.Windows.Forms.Label
    Friend WithEvents Label539 As System.Windows.Forms.Label
    Friend WithEvents Label540 As System.Windows.Forms.Label
    Friend WithEvents Label541 As System.Windows.Forms.Label
    Friend WithEvents Label542 As System.Windows.Forms.Label
    Friend WithEvents Label543 As System.Windows.Forms.Label
    Friend WithEvents Label544 As System.Windows.Forms.Label
    Friend WithEvents Label545 As System.Windows.Forms.Label
    Friend WithEvents Label546 As System.Windows.Forms.Label
    Friend WithEvents Label547 As System.Windows.Forms.Label
    Friend WithEvents Label548 As System.Windows.Forms.Label
    Friend WithEvents Label549 As System.Windows.Forms.Label
    Friend WithEvents Label550 As System.Windows.Forms.Label
    Friend WithEvents Label551 As System.Windows.Forms.Label
    Friend WithEvents Label552 As System.Windows.Forms.Label
    Friend WithEvents Label553 As System.Windows.Forms.Label
    Friend WithEvents Label554 As System.Windows.Forms.Label
    Friend WithEvents TrackBar11 As System.Windows.Forms.TrackBar
    Friend WithEvents GroupBox48 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel11 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label555 As System.Windows.Forms.Label
    Friend WithEvents Label556 As System.Windows.Forms.Label
    Friend WithEvents Label557 As System.Windows.Forms.Label
    Friend WithEvents Label558 As System.Windows.Forms.Label
    Friend WithEvents Label559 As System.Windows.Forms.Label
    Friend WithEvents Label560 As System.Windows.Forms.Label
    Friend WithEvents Label561 As System.Windows.Forms.Label
    Friend WithEvents Label562 As System.Windows.Forms.Label
    Friend WithEvents Label563 As System.Windows.Forms.Label
    Friend WithEvents Label564 As System.Windows.Forms.Label
    Friend WithEvents Label565 As System.Windows.Forms.Label
    Friend WithEvents Label566 As System.Windows.Forms.Label
    Friend WithEvents Label567 As System.Windows.Forms.Label
    Friend WithEvents Label568 As System.Windows.Forms.Label
    Friend WithEvents Label569 As System.Windows.Forms.Label
    Friend WithEvents Label570 As System.Windows.Forms.Label
    Friend WithEvents Label571 As System.Windows.Forms.Label
    Friend WithEvents Label572 As System.Windows.Forms.Label
    Friend WithEvents TrackBar12 As System.Windows.Forms.TrackBar
    Friend WithEvents Label573 As System.Windows.Forms.Label
    Friend WithEvents GroupBox49 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel12 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label574 As System.Windows.Forms.Label
    Friend WithEvents Label575 As System.Windows.Forms.Label
    Friend WithEvents Label576 As System.Windows.Forms.Label
    Friend WithEvents Label577 As System.Windows.Forms.Label
    Friend WithEvents Label578 As System.Windows.Forms.Label
End Class
