namespace FirstArticleDataLoader {
    using System.Xml.Serialization;

    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://schemas.net-inspect.com/2014/05/01/public")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://schemas.net-inspect.com/2014/05/01/public", IsNullable=false)]
    public class IndicatorMeasurement {
    }
}
