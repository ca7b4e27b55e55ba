Imports System.Xml.Serialization

''' <summary>
''' Written as zero-padded text from "01" to "34". The underlying integers run from 0 to 33, so an
''' ordinal is one below its code. For example, CType(0, ATCodCptTERV) is Item01 and writes "01".
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATCodCptTERV

    ''' <summary>
    ''' The match is on exact text, so a file holding "1" instead of "01" does not deserialize.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("01")> _
    Item01

    ''' <summary>
    ''' The attribute, not the member name, sets the written text; without it the serializer would
    ''' write the member name "Item02" instead of "02".
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("02")> _
    Item02

    <System.Xml.Serialization.XmlEnumAttribute("03")> _
    Item03

    <System.Xml.Serialization.XmlEnumAttribute("04")> _
    Item04

    <System.Xml.Serialization.XmlEnumAttribute("05")> _
    Item05

    <System.Xml.Serialization.XmlEnumAttribute("06")> _
    Item06

    <System.Xml.Serialization.XmlEnumAttribute("07")> _
    Item07

    <System.Xml.Serialization.XmlEnumAttribute("08")> _
    Item08

    ''' <summary>
    ''' "09" is the last code that needs its leading zero; from "10" on, the text reads as the plain
    ''' two-digit number.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("09")> _
    Item09

    ''' <summary>
    ''' Members carry no explicit values, so each integer comes from declaration order; inserting a
    ''' member here would shift Item10 through Item34 up by one, changing any stored integer while
    ''' their written codes stay the same.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("10")> _
    Item10

    <System.Xml.Serialization.XmlEnumAttribute("11")> _
    Item11

    <System.Xml.Serialization.XmlEnumAttribute("12")> _
    Item12

    <System.Xml.Serialization.XmlEnumAttribute("13")> _
    Item13

    <System.Xml.Serialization.XmlEnumAttribute("14")> _
    Item14

    <System.Xml.Serialization.XmlEnumAttribute("15")> _
    Item15

    <System.Xml.Serialization.XmlEnumAttribute("16")> _
    Item16

    <System.Xml.Serialization.XmlEnumAttribute("17")> _
    Item17

    <System.Xml.Serialization.XmlEnumAttribute("18")> _
    Item18

    <System.Xml.Serialization.XmlEnumAttribute("19")> _
    Item19

    <System.Xml.Serialization.XmlEnumAttribute("20")> _
    Item20

    <System.Xml.Serialization.XmlEnumAttribute("21")> _
    Item21

    <System.Xml.Serialization.XmlEnumAttribute("22")> _
    Item22

    ''' <summary>
    ''' Item23 holds the integer 22, so CType(22, ATCodCptTERV) writes "23".
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("23")> _
    Item23

    <System.Xml.Serialization.XmlEnumAttribute("24")> _
    Item24

    <System.Xml.Serialization.XmlEnumAttribute("25")> _
    Item25

    <System.Xml.Serialization.XmlEnumAttribute("26")> _
    Item26

    <System.Xml.Serialization.XmlEnumAttribute("27")> _
    Item27

    <System.Xml.Serialization.XmlEnumAttribute("28")> _
    Item28

    <System.Xml.Serialization.XmlEnumAttribute("29")> _
    Item29

    <System.Xml.Serialization.XmlEnumAttribute("30")> _
    Item30

    <System.Xml.Serialization.XmlEnumAttribute("31")> _
    Item31

    <System.Xml.Serialization.XmlEnumAttribute("32")> _
    Item32

    <System.Xml.Serialization.XmlEnumAttribute("33")> _
    Item33

    ''' <summary>
    ''' Item34 holds 33, the highest defined value; casting 34 or more into the enum gives an
    ''' undefined value that XmlSerializer rejects with an exception when writing.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("34")> _
    Item34
End Enum
