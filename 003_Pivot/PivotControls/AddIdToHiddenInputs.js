// Gives each hidden input that has no id its name as its id, so that scripts find the fields
// that HiddenField registers by name with document.getElementById.
(function () {
    var inputs = document.getElementsByTagName("input");
    for (var i = 0; i < inputs.length; i++) {
        if (inputs[i].type == "hidden" && !inputs[i].id && inputs[i].name) {
            inputs[i].id = inputs[i].name;
        }
    }
})();
