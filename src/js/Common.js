// Script that the front desk's pages share.

// A text box's onkeypress: lets digits and editing keys through and stops the rest.
function numOnly(e) {
    return e.ctrlKey || e.metaKey || e.key.length > 1 || (e.key >= "0" && e.key <= "9");
}
