/* STAND-IN for the JPEGCam webcam library (a Flash movie and a camera, neither to be had here). It
   offers the members the patient screen calls. get_html draws a canvas in place of the camera's
   view; freeze takes a "picture" (the canvas filled with a plain colour and the time); upload POSTs
   that picture as a JPEG, the raw request body, to the given URL, as the real library does.
   site.sh copies it to src/js/webcam.js. */
var webcam = {
    api_url: '', swf_url: '', quality: 90, shutter_sound: false, shutter_url: '', hooks: {},
    set_api_url: function (url) { this.api_url = url; },
    set_swf_url: function (url) { this.swf_url = url; },
    set_quality: function (quality) { this.quality = quality; },
    set_shutter_sound: function (enabled) { this.shutter_sound = enabled; },
    set_hook: function (name, callback) { this.hooks[name] = callback; },
    lienzo: function () { return document.getElementById('webcam_movie'); },
    get_html: function (width, height) {
        return '<canvas id="webcam_movie" width="' + width + '" height="' + height + '" style="background:#333"></canvas>';
    },
    freeze: function () {
        var contexto = this.lienzo().getContext('2d');
        contexto.fillStyle = '#8ab';
        contexto.fillRect(0, 0, this.lienzo().width, this.lienzo().height);
        contexto.fillStyle = '#000';
        contexto.fillText(new Date().toLocaleTimeString(), 10, 20);
    },
    reset: function () {
        this.lienzo().getContext('2d').clearRect(0, 0, this.lienzo().width, this.lienzo().height);
    },
    upload: function (url) {
        var datos = atob(this.lienzo().toDataURL('image/jpeg', this.quality / 100).split(',')[1]);
        var bytes = new Uint8Array(datos.length);
        for (var i = 0; i < datos.length; i++) bytes[i] = datos.charCodeAt(i);
        var peticion = new XMLHttpRequest(), hooks = this.hooks;
        peticion.open('POST', url || this.api_url, true);
        peticion.setRequestHeader('Content-Type', 'image/jpeg');
        peticion.onload = function () { if (hooks.onComplete) hooks.onComplete(peticion.responseText); };
        peticion.onerror = function () { if (hooks.onError) hooks.onError(peticion.statusText); };
        peticion.send(bytes);
    }
};
