Imports System.Web.Optimization
Imports System.Web.UI

Public Class BundleConfig
    ' For more information on Bundling, visit http://go.microsoft.com/fwlink/?LinkID=303951
    Public Shared Sub RegisterBundles(bundles As BundleCollection)
        ' Files in each bundle are emitted in the order they are listed.
        bundles.Add(New ScriptBundle("~/bundles/WebFormsJs").Include(
        "~/Scripts/WebForms/WebForms.js",
        "~/Scripts/WebForms/WebUIValidation.js",
        "~/Scripts/WebForms/MenuStandards.js",
        "~/Scripts/WebForms/Focus.js",
        "~/Scripts/WebForms/GridView.js",
        "~/Scripts/WebForms/DetailsView.js",
        "~/Scripts/WebForms/TreeView.js",
        "~/Scripts/WebForms/WebParts.js"))

        bundles.Add(New ScriptBundle("~/bundles/MsAjaxJs").Include(
        "~/Scripts/WebForms/MsAjax/MicrosoftAjax.js",
        "~/Scripts/WebForms/MsAjax/MicrosoftAjaxApplicationServices.js",
        "~/Scripts/WebForms/MsAjax/MicrosoftAjaxTimer.js",
        "~/Scripts/WebForms/MsAjax/MicrosoftAjaxWebForms.js"))

        ' The wildcard picks up whichever modernizr file version is present in Scripts.
        bundles.Add(New ScriptBundle("~/bundles/modernizr").Include(
        "~/Scripts/modernizr-*"))

        ' Fix for the file name - the actual file name is respond.min.js. The default mapping does not work due to
        ' the dots in the file name. So, we are explicitly providing the mapping here.
        ' The file extension is optional (i.e. we can give respond instead of respond.min.js or respond.js)
        ScriptManager.ScriptResourceMapping.AddDefinition(
            "respond", New ScriptResourceDefinition() With {
            .Path = "~/Scripts/respond.min.js",
            .DebugPath = "~/Scripts/respond.js"
            })

        ' Registers the script under the name "jqueryMask" for ScriptManager references. Nothing
        ' for the assembly means the files come from site paths. DebugPath is served in debug
        ' mode, Path otherwise.
        ScriptManager.ScriptResourceMapping.AddDefinition("jqueryMask", Nothing,
        New ScriptResourceDefinition() With {
            .DebugPath = "~/Scripts/jquery.maskedinput.js",
            .Path = "~/Scripts/jquery.maskedinput.min.js"
        })
    End Sub
End Class
