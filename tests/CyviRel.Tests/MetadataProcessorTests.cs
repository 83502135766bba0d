/*
 * Runs MetadataProcessor behind a .NET Remoting TCP channel on loopback and calls it through an
 * IPdfGenerator proxy, as a remote client would. The constructor picks a free port, registers the
 * channel and writes the XML and XSLT inputs to a new temp folder. Dispose unregisters the channel
 * and deletes the folder, so each test gets its own port and files. Host must run after the
 * channel is registered, because the proxy's URL names that port.
 */
using System;
using System.Collections;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Channels;
using System.Runtime.Remoting.Channels.Tcp;
using CyviRel.MetadataRendition;
using UglyToad.PdfPig;
using Xunit;

namespace CyviRel.Tests
{
	public class MetadataProcessorTests : IDisposable
	{
		/// <summary>
		/// The XML has a title attribute and two name/value properties. The stylesheet turns them
		/// into a layout with the title as bold text and one table row per property, so the PDF's
		/// words should read the title, then each name followed by its value.
		/// </summary>
		const string Xml = "<object title='Pump housing'><property name='Revision'>C</property><property name='Approved by'>Jane Smith</property></object>";
		const string Xslt = @"<xsl:stylesheet version='1.0' xmlns:xsl='http://www.w3.org/1999/XSL/Transform'>
  <xsl:template match='/object'>
    <Pdf xmlns='Aspose.Pdf'><Section>
      <Text FontSize='16' IsTrueTypeFontBold='true'><Segment><xsl:value-of select='@title'/></Segment></Text>
      <Table ColumnWidths='150 250'><xsl:for-each select='property'>
        <Row><Cell><Text><Segment><xsl:value-of select='@name'/></Segment></Text></Cell><Cell><Text><Segment><xsl:value-of select='.'/></Segment></Text></Cell></Row>
      </xsl:for-each></Table>
    </Section></Pdf>
  </xsl:template>
</xsl:stylesheet>";

		readonly string _dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName;
		readonly TcpChannel _channel;
		readonly int _port;

		public MetadataProcessorTests()
		{
			// Binding to port 0 lets the OS pick a free port, and the listener is stopped at once
			// so the channel can take that port.
			var listener = new TcpListener(IPAddress.Loopback, 0);
			listener.Start();
			_port = ((IPEndPoint)listener.LocalEndpoint).Port;
			listener.Stop();
			// The channel name includes the port because ChannelServices refuses to register two
			// channels with the same name.
			_channel = new TcpChannel(new Hashtable { { "port", _port }, { "bindTo", "127.0.0.1" }, { "name", "tcp" + _port } }, null, null);
			ChannelServices.RegisterChannel(_channel, false);
			File.WriteAllText(Path.Combine(_dir, "data.xml"), Xml);
			File.WriteAllText(Path.Combine(_dir, "rendition.xslt"), Xslt);
		}

		public void Dispose()
		{
			ChannelServices.UnregisterChannel(_channel);
			Directory.Delete(_dir, true);
		}

		/// <summary>Hosts the processor as the rendition service does, and returns the client's proxy.</summary>
		IPdfGenerator Host(MetadataProcessor processor)
		{
			// A new GUID in the URI gives each marshalled object its own endpoint.
			string uri = "MetadataProcessor" + Guid.NewGuid().ToString("N");
			RemotingServices.Marshal(processor, uri);
			return (IPdfGenerator)Activator.GetObject(typeof(IPdfGenerator), "tcp://127.0.0.1:" + _port + "/" + uri);
		}

		[Fact]
		public void XmlToPdfOverTheChannelWritesTheXmlsData()
		{
			// The test begins behind the licence check: no licence ships, so the service's one is taken as loaded.
			var processor = new MetadataProcessor();
			// licenseLoaded is a non-public instance field, so it can only be set through
			// reflection.
			typeof(MetadataProcessor).GetField("licenseLoaded", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(processor, true);
			var generator = Host(processor);

			Assert.InRange(generator.Ping(), 0, 59);
			string pdf = Path.Combine(_dir, "out.pdf");
			// XmlToPdf runs on the server side of the channel and is expected to return true once
			// it has written the file.
			Assert.True(generator.XmlToPdf(Path.Combine(_dir, "data.xml"), Path.Combine(_dir, "rendition.xslt"), pdf));
			using (var doc = PdfDocument.Open(pdf))
			{
				string text = string.Join(" ", doc.GetPage(1).GetWords());
				Assert.Contains("Pump housing", text);
				Assert.Contains("Approved by Jane Smith", text);
			}
		}

		[Fact]
		public void XmlToPdfIsRefusedWithoutALicence()
		{
			var generator = Host(new MetadataProcessor());
			string pdf = Path.Combine(_dir, "out.pdf");

			// The exception raised on the server side reaches the caller through the remoting
			// proxy, and the test also expects that no output file is left behind.
			var e = Assert.Throws<InvalidOperationException>(() => generator.XmlToPdf(Path.Combine(_dir, "data.xml"), Path.Combine(_dir, "rendition.xslt"), pdf));
			Assert.Contains("licence", e.Message);
			Assert.False(File.Exists(pdf));
		}
	}
}
