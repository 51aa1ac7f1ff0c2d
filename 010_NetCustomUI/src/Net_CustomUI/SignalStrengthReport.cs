using System.ComponentModel;

using CrystalDecisions.CrystalReports.Engine;
using CrystalDecisions.ReportSource;
using CrystalDecisions.Shared;
namespace Net_CustomUI
{
    /// <summary>
    /// Typed wrapper for the embedded report. The layout comes from the resource named in
    /// FullResourceName.
    /// </summary>
    public class SignalStrengthReport : CrystalDecisions.CrystalReports.Engine.ReportClass
    {
    
        public SignalStrengthReport()
        {
        }
    
        // This is a method that can be overriden in a strongly typed class to get the ressource name.
        public override string ResourceName
        {
            get
            {
                return "SignalStrengthReport.rpt";
            }
            // Empty setter: assignments are ignored and the name is fixed.
            set
            {
            }
        }
        
        /// <summary>
        /// NewGenerator -- opts in to the new report generator.
        /// </summary>
        /// <value></value>
        /// <remarks></remarks>
        public override bool NewGenerator
        {
            get
            {
                return true;
            }
            set
            {
            }
        }
        
        // This is an instance method that can be overriden to provide an assembly qualifier to get the right resource.
        public override string FullResourceName
        {
            get
            {
                // Must equal the manifest name of the embedded .rpt. Renaming the file or the
                // namespace stops the report from loading.
                return "Net_CustomUI.SignalStrengthReport.rpt";
            }
            set
            {
            }
        }


        /// <summary>
        /// Sections are fetched by position. Section1 to Section5 assume the report has at least
        /// five sections, otherwise the lookup fails. They are hidden from the designer and from
        /// serialisation.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Section Section1
        {
            get
            {
                return ReportDefinition.Sections[0];
            }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Section Section2
        {
            get
            {
                return ReportDefinition.Sections[1];
            }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Section Section3
        {
            get
            {
                return ReportDefinition.Sections[2];
            }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Section Section4
        {
            get
            {
                return ReportDefinition.Sections[3];
            }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Section Section5
        {
            get
            {
                return ReportDefinition.Sections[4];
            }
        }

    }
}
