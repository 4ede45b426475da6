' Stands in for the maker's Lordezo host library: tag validation and its codes.
Namespace RenleTro.CabineTRACK
    Public Enum ErrorCodes
        GOOD_TAG = 0
        WRONG_ITEM_NUMBER = 1
        NO_TAG_ITEM_NUMBER = 2
        NO_EXPECTED_ITEM_NUMBER = 3
    End Enum

    Public Enum TagErrorCodes
        AWCTAG_GOOD = 0
        AWCTAG_NOT_LORDEZO = 1
        AWCTAG_WRONG_ITEM_NUM = 2
        AWCTAG_NOT_IN_FG = 3
        AWCTAG_NOT_CLOSED = 4
        AWCTAG_UNKNOWN_ERROR = 5
    End Enum

    Public NotInheritable Class Utilities
        ' Item numbers match when equal after trimming blanks and leading zeros (a tag gives its number without
        ' them); IgnoreCase compares letters regardless of case. An empty expected item number accepts no tag.
        Public Shared Function ValidateTAG(TagItemNumber As String, ExpectedItemNumber As String, IgnoreCase As Boolean) As ErrorCodes
            If String.IsNullOrWhiteSpace(ExpectedItemNumber) Then Return ErrorCodes.NO_EXPECTED_ITEM_NUMBER
            If String.IsNullOrWhiteSpace(TagItemNumber) Then Return ErrorCodes.NO_TAG_ITEM_NUMBER
            If String.Compare(TagItemNumber.Trim().TrimStart("0"c), ExpectedItemNumber.Trim().TrimStart("0"c), IgnoreCase) = 0 Then Return ErrorCodes.GOOD_TAG
            Return ErrorCodes.WRONG_ITEM_NUMBER
        End Function
    End Class
End Namespace
