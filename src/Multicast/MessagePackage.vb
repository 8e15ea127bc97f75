' Describes one segment of a larger payload and renders it as a small XML document for
' distribution. The constructor captures the segment index, total count, raw bytes, a hash string
' and network info. GetXml turns these into a DistributionPackage element with a single Data child
' holding the bytes as Base64.
Namespace Multicast

Public Class MessagePackage
    Private m_guid As String
    Private m_segmentNumber As Integer
    Private m_numberOfSegments As Integer
    ''' <summary>
    ''' Held by reference; GetXml reads it twice, once for the Base64 text and once for Size.
    ''' </summary>
    Private m_segmentBuffer As Byte()
    ''' <summary>
    ''' Taken as given; no hash is computed or checked in this class.
    ''' </summary>
    Private m_MD5hash As String
    Private m_FromInfoNetwork As String

    Public ReadOnly Property Guid As String
        Get
            Return m_guid
        End Get
    End Property

    Public ReadOnly Property SegmentNumber As Integer
        Get
            Return m_segmentNumber
        End Get
    End Property


    Public ReadOnly Property NumberOfSegments As Integer
        Get
            Return m_numberOfSegments
        End Get
    End Property

    Public ReadOnly Property SegmentBuffer As Byte()
        Get
            Return m_segmentBuffer
        End Get
    End Property

    Public ReadOnly Property MD5hash As String
        Get
            Return m_MD5hash
        End Get
    End Property

    Public ReadOnly Property FromInfoNetwork As String
        Get
            Return m_FromInfoNetwork
        End Get
    End Property

    Public Sub New(ByVal sGuid As String, ByVal segmentNumber As Integer, ByVal numberOfSegments As Integer, ByVal segmentBuffer As Byte(), ByVal MD5hash As String, ByVal FromInfoNetwork As String)
        m_guid = sGuid
        m_segmentNumber = segmentNumber
        m_numberOfSegments = numberOfSegments
        m_segmentBuffer = segmentBuffer
        m_MD5hash = MD5hash
        m_FromInfoNetwork = FromInfoNetwork
    End Sub

    ''' <summary>
    ''' Builds a fresh document on each call, so repeated calls give identical text. For segment 2
    ''' of 5 with a 3-byte buffer, the Data element carries SegmentNumber="2",
    ''' LastSegmentNumber="5", Size="3" and four Base64 characters.
    ''' </summary>
    Public Function GetXml() As String
        Dim xmlDocument As Xml.XmlDocument = New Xml.XmlDocument
        Dim xmlDataPackage As Xml.XmlElement = xmlDocument.CreateElement("DistributionPackage")

        Dim xmlDataPackageAttributeGuid As Xml.XmlAttribute = xmlDocument.CreateAttribute("GUID")
        xmlDataPackageAttributeGuid.Value = m_guid
        xmlDataPackage.Attributes.Append(xmlDataPackageAttributeGuid)

        Dim xmlDataPackageAttributeMD5 As Xml.XmlAttribute = xmlDocument.CreateAttribute("MD5")
        xmlDataPackageAttributeMD5.Value = m_MD5hash
        xmlDataPackage.Attributes.Append(xmlDataPackageAttributeMD5)

        Dim xmlDataPackageAttributeInfoNetwork As Xml.XmlAttribute = xmlDocument.CreateAttribute("NetworkInfo")
        xmlDataPackageAttributeInfoNetwork.Value = m_FromInfoNetwork
        xmlDataPackage.Attributes.Append(xmlDataPackageAttributeInfoNetwork)

        Dim xmlData As Xml.XmlElement = xmlDocument.CreateElement("Data")

        Dim xmlDataAttributeSegmentNumber As Xml.XmlAttribute = xmlDocument.CreateAttribute("SegmentNumber")
        xmlDataAttributeSegmentNumber.Value = m_segmentNumber.ToString
        xmlData.Attributes.Append(xmlDataAttributeSegmentNumber)

        Dim xmlDataAttributeLastSegmentNumber As Xml.XmlAttribute = xmlDocument.CreateAttribute("LastSegmentNumber")
        ' The attribute is filled from the segment count passed to the constructor.
        xmlDataAttributeLastSegmentNumber.Value = m_numberOfSegments.ToString
        xmlData.Attributes.Append(xmlDataAttributeLastSegmentNumber)

        ' Convert.ToBase64String throws ArgumentNullException if the buffer is Nothing, so a
        ' package needs a buffer before it can be serialized.
        xmlData.InnerText = Convert.ToBase64String(m_segmentBuffer)

        Dim xmlDataAttributeSize As Xml.XmlAttribute = xmlDocument.CreateAttribute("Size")
        ' Size is the byte count before encoding, not the length of the Base64 text.
        xmlDataAttributeSize.Value = m_segmentBuffer.Length.ToString
        xmlData.Attributes.Append(xmlDataAttributeSize)

        xmlDataPackage.AppendChild(xmlData)

        xmlDocument.AppendChild(xmlDataPackage)
        ' InnerXml returns the markup without an XML declaration, since none was added.
        Return xmlDocument.InnerXml
    End Function

End Class

End Namespace
