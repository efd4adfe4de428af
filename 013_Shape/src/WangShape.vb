Imports Entity
Partial Public Class WangShape
    Inherits I_Shape

    ''' <summary>
    ''' Returns a closed polyline centred on the origin. It walks counter-clockwise from the
    ''' bottom-left corner: right along the bottom, up the right side, left across the top, then
    ''' down the left side.
    ''' </summary>
    Public Overrides Function GetOutLine() As Pline
        Dim _pl As New Pline
        Dim _h As Double = Height
        Dim _lw As Double = LowWidth
        Dim _tw As Double = TopWidth
        Dim _mw As Double = MidWidth
        Dim _mh As Double = MidHeight
        ' The two webs take MidHeight each, and the three flanges share what is left, so 3 * dh +
        ' 2 * MidHeight = Height. For example, Height 100 and MidHeight 20 give dh 20. If 2 *
        ' MidHeight exceeds Height, dh goes negative and the outline crosses itself.
        Dim _dh As Double = (_h - 2 * _mh) / 3
        Dim _hp As Point = New Point
        _hp.Pt(0) = -_lw / 2 : _hp.Pt(1) = -_h / 2 : _pl.Pts.Add(_hp)
        _hp = New Point : _hp.Pt(0) = _lw / 2 : _hp.Pt(1) = -_h / 2 + 0 : _pl.Pts.Add(_hp)
        _hp = New Point : _hp.Pt(0) = _lw / 2 : _hp.Pt(1) = -_h / 2 + _dh : _pl.Pts.Add(_hp)
        _hp = New Point : _hp.Pt(0) = _mw / 2 : _hp.Pt(1) = -_h / 2 + _dh : _pl.Pts.Add(_hp)
        ' -dh / 2 equals -Height / 2 + dh + MidHeight, so the web ends exactly where the middle
        ' flange, centred on Y = 0, begins. With the values above, the flanges span -50..-30,
        ' -10..10 and 30..50.
        _hp = New Point : _hp.Pt(0) = _mw / 2 : _hp.Pt(1) = -_dh / 2 + 0 : _pl.Pts.Add(_hp)
        _hp = New Point : _hp.Pt(0) = _lw / 2 : _hp.Pt(1) = -_dh / 2 + 0 : _pl.Pts.Add(_hp)
        _hp = New Point : _hp.Pt(0) = _lw / 2 : _hp.Pt(1) = _dh / 2 + 0 : _pl.Pts.Add(_hp)
        _hp = New Point : _hp.Pt(0) = _mw / 2 : _hp.Pt(1) = _dh / 2 + 0 : _pl.Pts.Add(_hp)
        _hp = New Point : _hp.Pt(0) = _mw / 2 : _hp.Pt(1) = _h / 2 - _dh : _pl.Pts.Add(_hp)
        _hp = New Point : _hp.Pt(0) = _tw / 2 : _hp.Pt(1) = _h / 2 - _dh : _pl.Pts.Add(_hp)
        _hp = New Point : _hp.Pt(0) = _tw / 2 : _hp.Pt(1) = _h / 2 : _pl.Pts.Add(_hp)
        _hp = New Point : _hp.Pt(0) = -_tw / 2 : _hp.Pt(1) = _h / 2 : _pl.Pts.Add(_hp)
        _hp = New Point : _hp.Pt(0) = -_tw / 2 : _hp.Pt(1) = _h / 2 - _dh : _pl.Pts.Add(_hp)
        _hp = New Point : _hp.Pt(0) = -_mw / 2 : _hp.Pt(1) = _h / 2 - _dh : _pl.Pts.Add(_hp)
        _hp = New Point : _hp.Pt(0) = -_mw / 2 : _hp.Pt(1) = _dh / 2 - 0 : _pl.Pts.Add(_hp)
        _hp = New Point : _hp.Pt(0) = -_lw / 2 : _hp.Pt(1) = _dh / 2 - 0 : _pl.Pts.Add(_hp)
        _hp = New Point : _hp.Pt(0) = -_lw / 2 : _hp.Pt(1) = -_dh / 2 : _pl.Pts.Add(_hp)
        _hp = New Point : _hp.Pt(0) = -_mw / 2 : _hp.Pt(1) = -_dh / 2 : _pl.Pts.Add(_hp)
        _hp = New Point : _hp.Pt(0) = -_mw / 2 : _hp.Pt(1) = -_h / 2 + _dh : _pl.Pts.Add(_hp)
        _hp = New Point : _hp.Pt(0) = -_lw / 2 : _hp.Pt(1) = -_h / 2 + _dh : _pl.Pts.Add(_hp)
        ' Appends the first point again, so 20 corners give 21 entries and the outline closes.
        _pl.Pts.Add(_pl.Pts(0))
        Return _pl
    End Function


End Class
