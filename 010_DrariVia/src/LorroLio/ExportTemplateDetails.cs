/*
 * Holds one export template's settings (name, path, type, an active flag and an all-sheets flag),
 * which an XmlSerializer writes as attributes. It also holds a Missing flag that XML skips and
 * that CheckPresense sets from whether a file exists at the path. Both constructors start with
 * type "Excel" and both flags false, and the parameterless one, which XmlSerializer needs, leaves
 * name and path empty. Equality and hashing cover all six fields, Missing included, so two
 * otherwise identical instances stop being equal once CheckPresense gives them different results.
 */
using System;
using System.IO;
using System.Xml.Serialization;

namespace DrariVia.LorroLio {

    /// <summary>
    /// Details about the user's prefered or current export template.
    /// </summary>
    public class ExportTemplateDetails : IEquatable<ExportTemplateDetails> {

        /// <summary>
        /// Compares field by field; the string fields use string.Equals, so two null names or paths
        /// count as equal.
        /// </summary>
        public bool Equals(ExportTemplateDetails other) {
            if (other == null) {
                return false;
            }

            if (ReferenceEquals(this, other)) {
                return true;
            }

            return string.Equals(template_path_, other.template_path_) && all_sheets_.Equals(other.all_sheets_) && string.Equals(template_type_, other.template_type_) && string.Equals(template_name_, other.template_name_) && missing.Equals(other.missing) && active_.Equals(other.active_);
        }

        public override bool Equals(object obj) {
            if (obj == null) {
                return false;
            }

            if (ReferenceEquals(this, obj)) {
                return true;
            }

            // An exact type match is required, so a subclass instance never equals a base instance
            // through this overload.
            if (obj.GetType() != this.GetType()) {
                return false;
            }

            return Equals((ExportTemplateDetails) obj);
        }

        public override int GetHashCode() {
            unchecked {

                // Combines the same six fields as Equals, multiplying by 397 before each XOR, and
                // unchecked lets the product wrap on overflow. Every field is settable, so the
                // hash changes whenever a property is set, and an instance should not be changed
                // while it is a key in a hashed collection.
                var hashCode = (template_path_ != null ? template_path_.GetHashCode() : 0);
                hashCode = (hashCode * 397) ^ all_sheets_.GetHashCode();
                hashCode = (hashCode * 397) ^ (template_type_ != null ? template_type_.GetHashCode() : 0);
                hashCode = (hashCode * 397) ^ (template_name_ != null ? template_name_.GetHashCode() : 0);
                hashCode = (hashCode * 397) ^ missing.GetHashCode();
                hashCode = (hashCode * 397) ^ active_.GetHashCode();
                return hashCode;
            }
        }

        public ExportTemplateDetails() {
            // PDF-079
            active_ = false;
            template_name_ = "";
            template_type_ = "Excel";
            all_sheets_ = false;
            template_path_ = "";
        }

        /// <summary>
        /// Create with default values
        /// </summary>
        /// <param name="templateName"></param>
        /// <param name="templatePath"></param>
        public ExportTemplateDetails(string templateName, string templatePath) {
            // PDF-079
            active_ = false;
            // Name and path are stored as given, even null; Equals and GetHashCode both accept
            // null strings.
            template_name_ = templateName;
            template_type_ = "Excel"; // Only choice at the moment, but open it up if we start supporting other types.
            all_sheets_ = false;
            template_path_ = templatePath;
        }

        [XmlAttribute(AttributeName="Active")]
        public bool Active {
            get { return active_; }
            set { active_ = value; }
        }

        [XmlAttribute(AttributeName="TemplateName")]
        public String TemplateName {
            get { return template_name_; }
            set { template_name_ = value; }
        }

        [XmlAttribute(AttributeName="TemplateType")]
        public String TemplateType {
            get { return template_type_; }
            set { template_type_ = value; }
        }

        [XmlAttribute(AttributeName="AllSheets")]
        public bool AllSheets {
            get { return all_sheets_; }
            set { all_sheets_ = value; }
        }

        [XmlAttribute(AttributeName="TemplatePath")]
        public String TemplatePath {
            get { return template_path_; }
            set { template_path_ = value; }
        }

        /// <summary>
        /// XmlIgnore keeps this flag out of saved settings, so after loading it is false until
        /// CheckPresense runs.
        /// </summary>
        [XmlIgnore]
        public Boolean Missing {
            get { return missing; }
            set { missing = value; }
        }

        public void CheckPresense() {
            try {
                // File.Exists returns false rather than throwing for a null, empty or malformed
                // path, so the empty path from the parameterless constructor marks the template
                // missing.
                Missing = !File.Exists(template_path_);
            
            // File not found, must catch in cases of not being able to read the file.
            // This can happen when views folders are not accessible, invalid or the drive is missing.
            } catch {
                // Any exception also counts as missing, so callers never see an error from this
                // check.
                Missing = true;
            }
        }

        private bool active_;
        private bool missing;
        private String template_name_;
        private String template_type_;
        private bool all_sheets_;
        private String template_path_;
    }
}
