''' <summary>
''' Kinds of validation finding: ValidationItem.IsError treats the three BadDesign members as
''' warnings and the rest as errors.
''' </summary>
Public Enum enumValidationItemType
    [error]
    badDataFrame
    badLayer
    badTargetLayer
    badTemplate
    BadDesignDescription
    BadDesignConfig
    BadDesignParentConfig
End Enum
