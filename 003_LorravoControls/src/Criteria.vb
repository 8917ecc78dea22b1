' Names three kinds of search criteria field: start date, end date and text.
Option Explicit On 
Option Strict On
Public Enum Criteria
    StartDateField
    EndDateField
    TextField
End Enum 'Criteria
