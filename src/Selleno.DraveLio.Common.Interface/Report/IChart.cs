/*
 * Declares chart template storage: add, edit and delete a template, get one template, and list
 * templates, plus a chart type lookup returned as a Dictionary from string to string. Add, edit
 * and delete return an int.
 */
using System.Collections.Generic;
using System.Collections;
using System;
using Selleno.DraveLio.COM.Report;
using Selleno.DraveLio.DEL.Report;

namespace Selleno.DraveLio.Common.Interface.Report
{
    public interface IChart
    {
        int AddTemplate(DEChartTemplate temp);
        int EditTemplate(DEChartTemplate temp);
        int DelTemplate(Guid logoid, Guid oid);
        DEChartTemplate GetTemplate(Guid logoid, Guid oid);
        ArrayList GetTemplates(Guid logoid, DEChartTempArg arg);
        Dictionary<string, string> GetChartType();
    }
}
