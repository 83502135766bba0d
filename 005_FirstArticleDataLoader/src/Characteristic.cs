namespace FirstArticleDataLoader {
    using System.Xml.Serialization;

    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://schemas.net-inspect.com/2014/05/01/public")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://schemas.net-inspect.com/2014/05/01/public", IsNullable=false)]
    public class Characteristic {
        
        private System.Nullable<SpecificationEnumType> _specificationType;
        
        private System.Nullable<DimensionEnumType> _dimensionType;
        
        private System.Nullable<GeometricToleranceEnumType> _geometricToleranceType;
        
        private System.Nullable<GDTEnumType> _gdtType;
        
        private System.Nullable<GDTZoneShapeEnumType> _zoneShape;
        
        private System.Nullable<ToleranceEnumType> _toleranceType;
        
        private System.Nullable<MeasurementEnumType> _measurementType;
        
        private System.Nullable<SamplingPlanEnumType> _samplingPlan;
        
        private System.Collections.Generic.List<ModifiersEnumType> _modifiers;
        
        public Characteristic() {
            this._modifiers = new System.Collections.Generic.List<ModifiersEnumType>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<SpecificationEnumType> SpecificationType {
            get {
                return this._specificationType;
            }
            set {
                this._specificationType = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<DimensionEnumType> DimensionType {
            get {
                return this._dimensionType;
            }
            set {
                this._dimensionType = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<GeometricToleranceEnumType> GeometricToleranceType {
            get {
                return this._geometricToleranceType;
            }
            set {
                this._geometricToleranceType = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<GDTEnumType> GDTType {
            get {
                return this._gdtType;
            }
            set {
                this._gdtType = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<GDTZoneShapeEnumType> ZoneShape {
            get {
                return this._zoneShape;
            }
            set {
                this._zoneShape = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<ToleranceEnumType> ToleranceType {
            get {
                return this._toleranceType;
            }
            set {
                this._toleranceType = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<MeasurementEnumType> MeasurementType {
            get {
                return this._measurementType;
            }
            set {
                this._measurementType = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<SamplingPlanEnumType> SamplingPlan {
            get {
                return this._samplingPlan;
            }
            set {
                this._samplingPlan = value;
            }
        }
        
        public System.Collections.Generic.List<ModifiersEnumType> Modifiers {
            get {
                return this._modifiers;
            }
            set {
                this._modifiers = value;
            }
        }
    }
}
