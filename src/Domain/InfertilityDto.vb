Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Carries the form's infertility values. InfertilityBLL.Write reads every property named in
    ''' its Fields list through CallByName, so renaming one breaks that column's binding at run
    ''' time, not at compile time.
    ''' </summary>
    Public Class InfertilityDto
        ''' <summary>
        ''' VisitSlno, PtNo and DoCode are not among the Fields columns, so they are never written
        ''' to the infertility table.
        ''' </summary>
        Public Property VisitSlno As String
        Public Property PtNo As String
        Public Property DoCode As String
        Public Property IN_HUSNAME As String
        Public Property IN_HUSOCC As String
        Public Property IN_HUSEDU As String
        Public Property IN_HUSAGE As String
        Public Property IN_WIFENAME As String
        Public Property IN_WIFEOCC As String
        Public Property IN_WIFEEDU As String
        Public Property IN_WIFEAGE As String
        ''' <summary>
        ''' The only value that is not a string. An empty Nullable boxes to Nothing, which Write
        ''' stores as NULL. A string property that is Nothing is also stored as NULL, while an empty
        ''' string stays empty.
        ''' </summary>
        Public Property IN_LAP_DATE As Nullable(Of DateTime)
        Public Property IN_LAP_UTRUS As String
        Public Property IN_LAP_UTRUSDATA As String
        Public Property IN_LAP_ROVARY As String
        Public Property IN_LAP_ROVARYDATA As String
        Public Property IN_LAP_LOVARY As String
        Public Property IN_LAP_LOVARYDATA As String
        Public Property IN_LAP_CYSTECTOMY As String
        Public Property IN_LAP_LOD As String
        Public Property IN_LAP_RTUBE As String
        Public Property IN_LAP_LTUBE As String
        Public Property IN_LAP_ADHESION As String
        Public Property IN_LAP_ENDOMETRIOSIS As String
        Public Property IFC_SURLSOTHER As String
        Public Property IN_HYS_CAVITY As String
        Public Property IN_HYS_CAVITYDATA As String
        Public Property IN_GALACTORHEA As String
        Public Property IN_HIRSUITISM As String
        Public Property IN_BAS_SCAN As String
        Public Property IN_BAS_UTRUS As String
        Public Property IN_BAS_UTRYSDATA As String
        Public Property IN_BAS_ROVARY As String
        Public Property IN_BAS_ROVARYDATA As String
        Public Property IN_BAS_LOVARY As String
        Public Property IN_BAS_LOVARYDATA As String
        Public Property IFC_SURBSOTHER As String
    End Class

End Namespace
