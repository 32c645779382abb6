' Maps short, extension-like names to MIME strings stored as Description attributes; unknown = 0,
' the default, carries application/unknown.
Imports System.ComponentModel

Public Enum MimeType

    <Description("application/unknown")> unknown = 0
    ''' <summary>
    ''' Several pairs share one MIME text (text and txt, jpeg and jpg, xls and xlsx, zip and zipx),
    ''' so mapping a MIME string back to a member can match two members.
    ''' </summary>
    <Description("text/plain")> text = 1
    <Description("text/plain")> txt = 2
    <Description("application/msword")> doc = 3
    <Description("text/js")> js = 4
    <Description("text/css")> css = 5
    <Description("text/html")> html = 6

    <Description("image/jpeg")> jpeg = 7
    <Description("image/jpeg")> jpg = 8
    <Description("application/vnd.ms-xpsdocument")> xps = 9
    <Description("application/vnd.ms-excel")> xls = 10
    <Description("application/vnd.ms-excel")> xlsx = 11
    <Description("application/zip")> zip = 12
    <Description("application/zip")> zipx = 13
    <Description("application/xml")> xml = 14
    <Description("application/pdf")> pdf = 15
    <Description("application/json")> json = 16
    <Description("application/octet-stream")> stream = 17
    <Description("image/png")> png = 18


    <Description("image/x-icon")> ico = 19

End Enum
