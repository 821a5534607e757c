Imports TALMEBEX.CodeController.Interface.BusinessEntities

Namespace CodeController.Interface.Services

    ''' <summary>
    ''' Named code types. The screens also pass code type numbers directly (1 participant
    ''' category, 3 organization type, 34 breastfeeding status, 116 follow-up, 117 to 125 the
    ''' medical conditions of risks 341 to 360, 156 yes / no, 202 hide reason, 203 orientation).
    ''' </summary>
    Public Enum enumCodeTypeKey
        Sex = 133
    End Enum

    ''' <summary>
    ''' The code tables: the codes of a code type, for lists and combo boxes, and the description
    ''' of one code.
    ''' </summary>
    Public Interface ICodeService

        ''' <summary>
        ''' Every code of the type, active or not, in display order. An unknown code type gives
        ''' an empty list.
        ''' </summary>
        Function GetCodeList(ByVal codeTypeKey As Integer) As cCodeType

        ''' <summary>
        ''' As GetCodeList(codeTypeKey); with includeBlank True the list starts with an empty
        ''' entry (AssignedCd and LongDc empty) so a combo box can show that nothing is chosen.
        ''' </summary>
        Function GetCodeList(ByVal codeTypeKey As Integer, ByVal includeBlank As Boolean) As cCodeType

        ''' <summary>
        ''' As GetCodeList(codeTypeKey, includeBlank); with activeOnly True the codes no longer
        ''' in use are left out (the list a user chooses from, where the full list is the one
        ''' that can still show a recorded inactive code).
        ''' </summary>
        Function GetCodeList(ByVal codeTypeKey As Integer, ByVal includeBlank As Boolean, ByVal activeOnly As Boolean) As cCodeType

        ''' <summary>
        ''' The description (LongDc) of the code, matched trimmed and without regard to case.
        ''' An unknown code, or no code, gives an empty string.
        ''' </summary>
        Function GetCodeDescription(ByVal codeTypeKey As Integer, ByVal assignedCd As String) As String

    End Interface

End Namespace
