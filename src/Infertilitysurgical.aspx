<%@ Page AutoEventWireup="false" Inherits="EMR_Infertilitysurgical" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>Infertility - surgical findings</title>
    <style>
        body { font-family: sans-serif; font-size: 14px; }
        fieldset { margin-bottom: 8px; }
        label { display: inline-block; width: 150px; margin: 3px 0; }
        input[type=text], select { width: 180px; }
        textarea { width: 520px; vertical-align: top; }
        #msg { padding: 6px; margin-bottom: 8px; display: none; }
        #msg.error { background: #fdd; } #msg.success { background: #dfd; }
    </style>
    <script src="node_modules/jquery/dist/jquery.min.js"></script>
    <script>
        function ShowError(title, message) { $('#msg').attr('class', 'error').text(title + ': ' + message).show(); }
        function ShowSuccess() { $('#msg').attr('class', 'success').text('Saved.').show(); }
        // Hands on to the EMR frame's next page when the page is opened inside one.
        function NextPage() { if (window.parent !== window && typeof window.parent.NextPage === 'function') window.parent.NextPage(); }
        // Each detail box is enabled only when its select asks for it (once the page is there).
        function disablecontrols() { $(disable); }
        function disable() {
            function detail(sel, abnormal, pco) {
                var v = $('#' + sel).val();
                $('#' + abnormal).prop('disabled', v !== 'Abnormal');
                if (pco) $('#' + pco).prop('disabled', v !== 'PCO');
            }
            detail('selutrus', 'txtutrusabnormal');
            detail('selrightovery', 'txtrightoveryabnormal', 'selrightoverypco');
            detail('selleftovery', 'txtleftoveryabnormal', 'selleftoverypco');
            detail('selcavity', 'txtcavityabnormal');
            detail('selbaseutrus', 'txtbaseutrusnormal');
            detail('selbaserightovery', 'txtbaserightoveryabnormal', 'selbaserightoverypco');
            detail('selbaseleftovery', 'txtbaseleftoveryabnormal', 'selbaseleftoverypco');
        }
        $(document).on('change', 'select', disablecontrols);
    </script>
</head>
<body>
<div id="msg"></div>
<form id="infertilitysurgical" runat="server">
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:UpdateProgress ID="divLoadMessage" runat="server" AssociatedUpdatePanelID="UpdatePanel1">
        <ProgressTemplate>Saving...</ProgressTemplate>
    </asp:UpdateProgress>
    <asp:UpdatePanel ID="UpdatePanel1" runat="server">
    <ContentTemplate>
        <input type="hidden" id="hdnchanged" runat="server" />
        <input type="hidden" id="hdnnew" runat="server" />
        <input type="hidden" id="hdnopnkey" runat="server" />
        <fieldset>
            <legend>Husband</legend>
            <div id="divhus" runat="server">
                <label for="txthusname">Name</label><input type="text" id="txthusname" runat="server" />
                <label for="txthusoccupation">Occupation</label><input type="text" id="txthusoccupation" runat="server" /><br />
                <label for="txthusqalification">Qualification</label><input type="text" id="txthusqalification" runat="server" />
                <label for="txthusage">Age</label><input type="text" id="txthusage" runat="server" />
            </div>
        </fieldset>
        <fieldset>
            <legend>Wife</legend>
            <div id="divwife" runat="server">
                <label for="txtwifename">Name</label><input type="text" id="txtwifename" runat="server" />
                <label for="txtwifeoccupation">Occupation</label><input type="text" id="txtwifeoccupation" runat="server" /><br />
                <label for="txtwifequalification">Qualification</label><input type="text" id="txtwifequalification" runat="server" />
                <label for="txtwifeage">Age</label><input type="text" id="txtwifeage" runat="server" />
            </div>
        </fieldset>
        <fieldset>
            <legend>Laparoscopy</legend>
            <label for="txtdate">Date (dd/mm/yyyy)</label><input type="text" id="txtdate" runat="server" /><br />
            <label for="selutrus">Uterus</label><select id="selutrus" runat="server"><option></option><option>Normal</option><option>Abnormal</option></select>
            <label for="txtutrusabnormal">Abnormality</label><input type="text" id="txtutrusabnormal" runat="server" /><br />
            <label for="selrightovery">Right ovary</label><select id="selrightovery" runat="server"><option></option><option>Normal</option><option>PCO</option><option>Abnormal</option></select>
            <label for="txtrightoveryabnormal">Abnormality</label><input type="text" id="txtrightoveryabnormal" runat="server" />
            <label for="selrightoverypco">PCO</label><select id="selrightoverypco" runat="server"><option></option><option>Mild</option><option>Moderate</option><option>Severe</option></select><br />
            <label for="selleftovery">Left ovary</label><select id="selleftovery" runat="server"><option></option><option>Normal</option><option>PCO</option><option>Abnormal</option></select>
            <label for="txtleftoveryabnormal">Abnormality</label><input type="text" id="txtleftoveryabnormal" runat="server" />
            <label for="selleftoverypco">PCO</label><select id="selleftoverypco" runat="server"><option></option><option>Mild</option><option>Moderate</option><option>Severe</option></select><br />
            <label for="txtcystectomy">Cystectomy</label><input type="text" id="txtcystectomy" runat="server" />
            <label for="sellod">Ovarian drilling</label><select id="sellod" runat="server"><option></option><option>Done</option><option>Not done</option></select><br />
            <label for="selrighttube">Right tube</label><select id="selrighttube" runat="server"><option></option><option>Patent</option><option>Blocked</option></select>
            <label for="sellefttube">Left tube</label><select id="sellefttube" runat="server"><option></option><option>Patent</option><option>Blocked</option></select><br />
            <label for="seladhesion">Adhesions</label><select id="seladhesion" runat="server"><option></option><option>None</option><option>Mild</option><option>Moderate</option><option>Severe</option></select>
            <label for="selendometriosis">Endometriosis</label><select id="selendometriosis" runat="server"><option></option><option>None</option><option>Stage I</option><option>Stage II</option><option>Stage III</option><option>Stage IV</option></select><br />
            <label for="txtotherlapro">Others</label><textarea id="txtotherlapro" runat="server" rows="2"></textarea>
        </fieldset>
        <fieldset>
            <legend>Hysteroscopy</legend>
            <label for="selcavity">Cavity</label><select id="selcavity" runat="server"><option></option><option>Normal</option><option>Abnormal</option></select>
            <label for="txtcavityabnormal">Abnormality</label><input type="text" id="txtcavityabnormal" runat="server" />
        </fieldset>
        <fieldset>
            <legend>Examination and baseline scan</legend>
            <label for="selgalactorrhea">Galactorrhea</label><select id="selgalactorrhea" runat="server"><option></option><option>Yes</option><option>No</option></select>
            <label for="selhirsutisam">Hirsutism</label><select id="selhirsutisam" runat="server"><option></option><option>Yes</option><option>No</option></select><br />
            <label for="txtbaseline">Baseline scan</label><input type="text" id="txtbaseline" runat="server" /><br />
            <label for="selbaseutrus">Uterus</label><select id="selbaseutrus" runat="server"><option></option><option>Normal</option><option>Abnormal</option></select>
            <label for="txtbaseutrusnormal">Abnormality</label><input type="text" id="txtbaseutrusnormal" runat="server" /><br />
            <label for="selbaserightovery">Right ovary</label><select id="selbaserightovery" runat="server"><option></option><option>Normal</option><option>PCO</option><option>Abnormal</option></select>
            <label for="txtbaserightoveryabnormal">Abnormality</label><input type="text" id="txtbaserightoveryabnormal" runat="server" />
            <label for="selbaserightoverypco">PCO</label><select id="selbaserightoverypco" runat="server"><option></option><option>Mild</option><option>Moderate</option><option>Severe</option></select><br />
            <label for="selbaseleftovery">Left ovary</label><select id="selbaseleftovery" runat="server"><option></option><option>Normal</option><option>PCO</option><option>Abnormal</option></select>
            <label for="txtbaseleftoveryabnormal">Abnormality</label><input type="text" id="txtbaseleftoveryabnormal" runat="server" />
            <label for="selbaseleftoverypco">PCO</label><select id="selbaseleftoverypco" runat="server"><option></option><option>Mild</option><option>Moderate</option><option>Severe</option></select><br />
            <label for="txtbaseothers">Others</label><textarea id="txtbaseothers" runat="server" rows="2"></textarea>
        </fieldset>
        <button type="button" id="btnPrint" runat="server" onclick="window.print();">Print</button>
        <asp:Button ID="btSave" runat="server" Text="Save" UseSubmitBehavior="false" OnClientClick="this.disabled=true;" />
    </ContentTemplate>
    </asp:UpdatePanel>
</form>
</body>
</html>
