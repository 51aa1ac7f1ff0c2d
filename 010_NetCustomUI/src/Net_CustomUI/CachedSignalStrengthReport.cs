/*
 * Exposes SignalStrengthReport as a designer component implementing ICachedReport, so a report
 * cache can create report instances through CreateReport. Its cache settings are fixed: it is
 * always cacheable, database logon info is not shared and the timeout is the default. The setters
 * ignore any assigned value.
 */
using System;
using System.ComponentModel;
using System.Drawing;

using CrystalDecisions.ReportSource;
using CrystalDecisions.Shared;
using CrystalDecisions.CrystalReports.Engine;

namespace Net_CustomUI
{

    [ToolboxBitmap(typeof(ExportOptions),"report.bmp")]
	public class CachedSignalStrengthReport : Component, ICachedReport
	{
		public CachedSignalStrengthReport()
		{
		}

		[Browsable(false),DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual bool IsCacheable
		{
			get
			{
			    return true;
			}
			set
			{
			}
		}

		[Browsable(false),DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual bool ShareDBLogonInfo
		{
			get
			{
				return false;
			}
			set
			{
			}
		}

		[Browsable(false),DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual TimeSpan CacheTimeOut
		{
			get
			{
				return CachedReportConstants.DEFAULT_TIMEOUT;
			}
			set
			{
			}
		}
	
		public virtual ReportDocument CreateReport()
		{
			SignalStrengthReport rpt = new SignalStrengthReport();
			// Gives the new report this component's Site, so it resolves designer services through
			// the same container.
			rpt.Site = Site;
			return (ReportDocument) rpt;
		}

		public virtual string GetCustomizedCacheKey(RequestContext request)
		{
			// Returning null means no customized cache key is supplied for any request.
			string key = null;
			return key;
		}
	}
}
