// Stand-in for the CAD add-in's API (GARLERIX.SWOOD.Interop.API): the manager that connects to the add-in and the
// add-in's material export. The add-in runs inside a CAD host that isn't here; this one keeps its materials in
// Materials.csv beside this assembly (name;density, one a line, after a heading line).
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace GARLERIX.SWOOD.Interop.API
{
    public interface ISWOODAddIn
    {
        /// <summary>Writes the add-in's materials as XML to the file given.</summary>
        void MaterialsExport(string FileName);
    }

    public class CSWOODAPIMgr
    {
        /// <summary>The add-in of the application given (Nothing: the running one).</summary>
        public ISWOODAddIn ConnectAddIn(object App)
        {
            return new SWOODAddIn();
        }
    }

    internal class SWOODAddIn : ISWOODAddIn
    {
        public void MaterialsExport(string FileName)
        {
            var data = Path.Combine(Path.GetDirectoryName(typeof(SWOODAddIn).Assembly.Location), "Materials.csv");
            var materials = File.ReadAllLines(data).Skip(1).Where(line => line.Length > 0).Select(line => line.Split(';'))
                .Select(fields => new XElement("Material", new XAttribute("Name", fields[0]), new XAttribute("Density", fields[1])));
            new XDocument(new XElement("Materials", materials)).Save(FileName);
        }
    }
}
