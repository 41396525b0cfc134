// Client side of the Radiology Result Verification page. Server controls are found by the end of their
// id or name, since the content prefix of their ids differs between hosts.
function ctl(id) {
    return $('[id$=_' + id + ']');
}

function DateFunction() {
    ctl('txtFdate').add(ctl('txtTdate')).datepicker({ dateFormat: 'dd/mm/yy', changeMonth: true, changeYear: true });
}

function SetMainHeight() {
    var div = ctl('DivRepeater');
    div.css({ 'max-height': Math.max($(window).height() - div.offset().top - 110, 200), 'overflow': 'auto' });
}

// No paging: every row stays in the form, so its checkbox is posted with Verify.
function SetDatatable() {
    var table = $('#tblResultVerification');
    if (table.length && !$.fn.dataTable.isDataTable(table)) {
        table.DataTable({ paging: false, searching: false, info: false, order: [], columnDefs: [{ orderable: false, targets: [8, 9, 10, 11] }] });
    }
}

// Colours each row by its flags, as the summary tiles name them.
function SetColor() {
    $('#tblResultVerification tbody tr').each(function () {
        var row = $(this);
        row.toggleClass('rowVvip', row.find("img[alt='VVIP']").length > 0)
            .toggleClass('rowVip', row.find("img[alt='VIP']").length > 0)
            .toggleClass('rowHp', row.find('.HPSUM').length > 0)
            .toggleClass('rowEmergency', row.find("img[title='Mark as Emergency']").length > 0);
    });
}

function showDialog(title, content) {
    $('<div>').append(content).dialog({ title: title, modal: true, width: 400, close: function () { $(this).remove(); },
        buttons: { Ok: function () { $(this).dialog('close'); } } });
}

// kind is Info, Warning or Error.
function ShowError(kind, text) {
    showDialog(kind, $('<p>').addClass('msg' + kind).text(text));
}

function GetBillNumber(box) {
    if ($.trim(box.value).length > 0) {
        search();
    }
}

function search() {
    ctl('BTNprocessSearch')[0].click();
}

// Runs after every load, full or partial: the selector's state follows its choice.
function pageLoad() {
    ctl('cmbWiseSelection').trigger('change');
}

$(document).on('click', '[id$=_btnSearch]', search);

$(document).on('click', '.SummaryCount, .SummaryNote', function () {
    $(this).parent().find(':radio').prop('checked', true);
    search();
});

$(document).on('click', '#imgAdvSearch', function () {
    $('body').toggleClass('AdvOpen');
    $('.divNurseStationSel').toggle();
});

$(document).on('change', '#ChkAll', function () {
    $('.divNurseStationSel li :checkbox').prop('checked', this.checked).closest('a').toggleClass('Active', this.checked);
});

$(document).on('change', '.divNurseStationSel li :checkbox', function () {
    $(this).closest('a').toggleClass('Active', this.checked);
});

$(document).on('click', '#btnNurseOk', function () {
    var codes = $('.divNurseStationSel li').filter(function () {
        return $(this).find(':checkbox').prop('checked');
    }).map(function () {
        return $(this).attr('data-Nscode');
    }).get();
    ctl('hdnNSCode').val(codes.join(','));
    $('.divNurseStationSel').hide();
    search();
});

$(document).on('click', '#btnNurseClose, #imgNurseClose', function () {
    $('.divNurseStationSel').hide();
});

$(document).on('change', '[id$=_cmbWiseSelection]', function () {
    ctl('txtID').attr('placeholder', $(this).find(':selected').text());
    ctl('cmbType').toggle(this.value === 'BW');
});

// Alt+1, Alt+2 and Alt+3 choose Bill#, Patient ID and Work Order.
$(document).on('keydown', function (e) {
    var mode = { '1': 'BW', '2': 'PW', '3': 'WW' }[e.key];
    if (e.altKey && mode) {
        ctl('cmbWiseSelection').val(mode).trigger('change');
        ctl('txtID').focus();
        e.preventDefault();
    }
});

$(document).on('click', '#btnRemarkVal', function () {
    var row = $(this).closest('tr');
    showDialog('Remarks', [
        $('<p>').text('Remarks: ' + $.trim(row.find('#flayoutDiv').text())),
        $('<p>').text('Procedure: ' + row.find('[name$=hdnProDesc]').val()),
        $('<p>').text('Billing: ' + row.find('[name$=hidBillingRemark]').val())]);
});

// A row's box also checks the rows it is linked to: comma-separated line numbers, counts and procedure codes.
$(document).on('change', '.chkEach', function () {
    var chk = this, slnos = String($(chk).attr('data-bmcslno')).split(','),
        cnts = String($(chk).attr('data-bmccnt')).split(','), pdcodes = String($(chk).attr('data-pdcode')).split(',');
    $.each(slnos, function (i, slno) {
        if ($.trim(slno).length > 0) {
            $('img.btnEdit[data-bmcslno="' + $.trim(slno) + '"][data-bmccnt="' + $.trim(cnts[i]) + '"][data-pdcode="' + $.trim(pdcodes[i]) + '"]')
                .closest('tr').find('.chkEach').prop('checked', chk.checked);
        }
    });
});
