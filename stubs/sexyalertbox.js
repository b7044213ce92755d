/* STAND-IN for SexyAlertBox 1.2, which is not on npm. It offers only the two calls the patient
   screen makes, Sexy.confirm(html, { onComplete: fn(bool) }) and Sexy.error(html), as a plain box
   over the page: "Ok" answers true, "Cancelar" false. site.sh copies it to
   src/js/sexyalertbox.v1.2.jquery.js. */
var Sexy = (function ($) {
    function mostrar(html, botones, alTerminar) {
        var fondo = $('<div class="sexy-fondo"></div>').css({ position: 'fixed', top: 0, left: 0, right: 0, bottom: 0,
            background: 'rgba(0,0,0,0.4)', zIndex: 100000 });
        var caja = $('<div class="sexy-caja"></div>').css({ background: '#fff', margin: '10% auto', padding: '15px', width: '420px' })
            .html(html).appendTo(fondo);
        $.each(botones, function (i, boton) {
            $('<button type="button"></button>').text(boton.texto).click(function () {
                fondo.remove();
                if (alTerminar) alTerminar(boton.valor);
            }).appendTo(caja);
        });
        fondo.appendTo(document.body);
    }
    return {
        confirm: function (html, opciones) {
            mostrar(html, [{ texto: 'Ok', valor: true }, { texto: 'Cancelar', valor: false }], opciones && opciones.onComplete);
        },
        error: function (html) {
            mostrar(html, [{ texto: 'Ok', valor: true }]);
        }
    };
})(jQuery);
